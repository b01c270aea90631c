' Exposes fields of the debtor's contact lookup and of the first-term invoice line lookup as
' read-only bindable properties on the purchase view model. Each field usually gets a value
' property plus label and visibility properties, and money and rate fields also get formatted
' text. Every value getter checks Bootstrapper.IsDesignMode first and returns a fixed sample
' value; otherwise it reads the field through a null-conditional access on Debtor_DebtorLK or
' Term1InvoiceLineID_DLInvoiceLineLK. Label and formatted getters ask a user hook keyed by the
' property's name, and fall back to a language string or String.Format only when the hook returns
' False. Visibility getters ask UserCodeCheckVisibility with the same key: an explicit Hide or
' Show wins, and an unspecified setting shows the field except in Browse mode, where an empty
' value hides it.
Imports System.Runtime.CompilerServices
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class PurchaseViewModel

       ''' <summary>
       ''' VSEditor binds this property to column LandLine1 of tblContact with a MaxLength of 20.
       ''' The getter reads from whichever contact Debtor_DebtorLK currently holds, so the value
       ''' changes when that lookup is replaced.
       ''' </summary>
       <VSEditor("tblContact", "LandLine1", MaxLength:=20)>
       Public ReadOnly Property Debtor_LandLine1 As String
           Get
               ' In design mode a readable sample string is returned and the lookup is never
               ' touched, so the designer can render the field without a loaded debtor.
               If Bootstrapper.IsDesignMode Then Return "(LandLine1 Value)"

               ' When Debtor_DebtorLK is Nothing, the ?. operator yields Nothing instead of
               ' throwing, so a purchase with no debtor gives Nothing here.
               Return Debtor_DebtorLK?.LandLine1
           End Get
       End Property

       ''' <summary>
       ''' The caption comes from a per-property user override when one exists, and otherwise from
       ''' the language table under the bare column name.
       ''' </summary>
       Public ReadOnly Property Debtor_LandLine1_Label As String
           Get
               Dim label = ""
               ' The key is the full property name, so each debtor field can be relabelled on its
               ' own. When the hook returns True, label is returned as it stands after the call.
               If UserGetLabelDsc("Debtor_LandLine1", label) = False Then
                   Return XperiosLanguage.GetLanguageString("LandLine1", "Land Line 1")
               End If
               Return label
           End Get
       End Property

       ''' <summary>
       ''' Combines the user visibility hook with the view mode. The same three-step rule is
       ''' repeated for every field below, and only the Browse emptiness test changes from field to
       ''' field.
       ''' </summary>
       Public ReadOnly Property Debtor_LandLine1_Visible As Boolean
           Get
               ' The literal key must match the property name, because renaming the property does
               ' not change the string passed to the hook.
               Dim tmpCheck = UserCodeCheckVisibility("Debtor_LandLine1")
               Select Case tmpCheck
                   ' An explicit Hide or Show from user code overrides both the view mode and the
                   ' field's value.
                   Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                       Return False
                   Case TortenixCoreEnums.CheckVisibilityEnum.Show
                       Return True
                   Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                       ' Only Browse mode applies an emptiness test; every other mode falls
                       ' straight through to the True below.
                       Select Case ViewMode
                           Case ViewModeEnum.Browse
                               ' VB string equality treats Nothing and an empty string alike, so
                               ' both a blank land line and a missing debtor hide the field while
                               ' browsing.
                               If Debtor_LandLine1 = "" Then Return False
                       End Select
                       Return True
               End Select
               ' Reached only when the hook returns a CheckVisibilityEnum value other than the
               ' three handled above, and such a value hides the field.
               Return False
           End Get
       End Property

       ''' <summary>
       ''' Has no MaxLength, unlike the string field above. The value is a nullable Guid, so a
       ''' missing ID can be represented.
       ''' </summary>
       <VSEditor("tblContact", "ZendevioContactID")>
       Public ReadOnly Property Debtor_ZendevioContactID As Guid?
           Get
               ' Returns a parsed fixed Guid in design mode. Because it has a value, the Browse
               ' test below keeps the field visible in the designer.
               If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

               ' Guid? carries Nothing through when either the lookup or its ZendevioContactID is
               ' missing.
               Return Debtor_DebtorLK?.ZendevioContactID
           End Get
       End Property

       Public ReadOnly Property Debtor_ZendevioContactID_Label As String
           Get
               Dim label = ""
               ' On False the label falls back to the language key "ZendevioContactID".
               If UserGetLabelDsc("Debtor_ZendevioContactID", label) = False Then
                   Return XperiosLanguage.GetLanguageString("ZendevioContactID", "Zendevio Contact ID")
               End If
               Return label
           End Get
       End Property

       ''' <summary>
       ''' Follows the shared visibility rule, using a HasValue-style Nothing check in place of a
       ''' string comparison.
       ''' </summary>
       Public ReadOnly Property Debtor_ZendevioContactID_Visible As Boolean
           Get
               Dim tmpCheck = UserCodeCheckVisibility("Debtor_ZendevioContactID")
               Select Case tmpCheck
                   Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                       Return False
                   Case TortenixCoreEnums.CheckVisibilityEnum.Show
                       Return True
                   Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                       Select Case ViewMode
                           Case ViewModeEnum.Browse
                               ' In Browse, the field hides only when the Guid? holds no value;
                               ' any Guid that is present counts as filled, whatever its value.
                               If Debtor_ZendevioContactID Is Nothing Then Return False
                       End Select
                       Return True
               End Select
               Return False
           End Get
       End Property

       ''' <summary>
       ''' Exposed as a plain Boolean, so the view always receives True or False rather than a
       ''' tri-state value.
       ''' </summary>
       <VSEditor("tblContact", "BlockAllCommunication")>
       Public ReadOnly Property Debtor_BlockAllCommunication As Boolean
           Get
               If Bootstrapper.IsDesignMode Then Return False 'Is always Boolean so leave false

               Return Debtor_DebtorLK?.BlockAllCommunication
           End Get
       End Property

       ''' <summary>
       ''' Falls back to the language key BlockAllCommunication when no user label is supplied for
       ''' Debtor_BlockAllCommunication.
       ''' </summary>
       Public ReadOnly Property Debtor_BlockAllCommunication_Label As String
           Get
               Dim label = ""
               If UserGetLabelDsc("Debtor_BlockAllCommunication", label) = False Then
                   Return XperiosLanguage.GetLanguageString("BlockAllCommunication", "Block All Communication")
               End If
               Return label
           End Get
       End Property

       ''' <summary>
       ''' A Boolean has no empty state, so no value test is made. With no user setting the flag is
       ''' shown in every mode, whether it is True or False.
       ''' </summary>
       Public ReadOnly Property Debtor_BlockAllCommunication_Visible As Boolean
           Get
               Dim tmpCheck = UserCodeCheckVisibility("Debtor_BlockAllCommunication")
               Select Case tmpCheck
                   Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                       Return False
                   Case TortenixCoreEnums.CheckVisibilityEnum.Show
                       Return True
                   Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                       ' Both the Browse branch and Case Else are empty on purpose in structure.
                       ' Control always reaches the Return True, so only the hook can hide this
                       ' field.
                       Select Case ViewMode
                           Case ViewModeEnum.Browse
                           Case Else
                       End Select
                       Return True
               End Select
               Return False
           End Get
       End Property

       ''' <summary>
       ''' Archive has only a label and a visibility property in this part of the class. Its caption
       ''' falls back to the shared language key Archive rather than a debtor-specific one.
       ''' </summary>
       Public ReadOnly Property Debtor_Archive_Label As String
           Get
               Dim label = ""
               If UserGetLabelDsc("Debtor_Archive", label) = False Then
                   Return XperiosLanguage.GetLanguageString("Archive", "Archive")
               End If
               Return label
           End Get
       End Property

       ''' <summary>
       ''' With no user setting, Archive is visible in every view mode, because the Browse branch
       ''' makes no test.
       ''' </summary>
       Public ReadOnly Property Debtor_Archive_Visible As Boolean
           Get
               Dim tmpCheck = UserCodeCheckVisibility("Debtor_Archive")
               Select Case tmpCheck
                   Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                       Return False
                   Case TortenixCoreEnums.CheckVisibilityEnum.Show
                       Return True
                   Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                       Select Case ViewMode
                           Case ViewModeEnum.Browse
                           Case Else
                       End Select
                       Return True
               End Select
               Return False
           End Get
       End Property

       ''' <summary>
       ''' Maps to TransID of tblDLInvoiceLine through the first-term invoice line lookup. Unlike
       ''' most Guid fields below, the property type is a non-nullable Guid.
       ''' </summary>
       <VSEditor("tblDLInvoiceLine", "TransID")>
       Public ReadOnly Property Term1InvoiceLineID_TransID As Guid
           Get
               ' Design mode returns a Guid parsed from a fixed literal, and
               ' Term1InvoiceLineID_DLInvoiceLineLK is not read.
               If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

               Return Term1InvoiceLineID_DLInvoiceLineLK?.TransID
           End Get
       End Property

       Public ReadOnly Property Term1InvoiceLineID_TransID_Label As String
           Get
               Dim label = ""
               If UserGetLabelDsc("Term1InvoiceLineID_TransID", label) = False Then
                   Return XperiosLanguage.GetLanguageString("TransID", "Trans ID")
               End If
               Return label
           End Get
       End Property

       ''' <summary>
       ''' A non-nullable Guid offers no Nothing test, so an unspecified setting shows TransID in
       ''' every mode, including Browse.
       ''' </summary>
       Public ReadOnly Property Term1InvoiceLineID_TransID_Visible As Boolean
           Get
               Dim tmpCheck = UserCodeCheckVisibility("Term1InvoiceLineID_TransID")
               Select Case tmpCheck
                   Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                       Return False
                   Case TortenixCoreEnums.CheckVisibilityEnum.Show
                       Return True
                   Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                       Select Case ViewMode
                           Case ViewModeEnum.Browse
                           Case Else
                       End Select
                       Return True
               End Select
               Return False
           End Get
       End Property

       ''' <summary>
       ''' The line number is exposed as an Integer, and Browse treats 0 as empty.
       ''' </summary>
       <VSEditor("tblDLInvoiceLine", "TransLineNo")>
       Public ReadOnly Property Term1InvoiceLineID_TransLineNo As Integer
           Get
               ' Design mode returns 1, which is non-zero, so the field also stays visible when
               ' the designer previews Browse mode.
               If Bootstrapper.IsDesignMode Then Return 1

               Return Term1InvoiceLineID_DLInvoiceLineLK?.TransLineNo
           End Get
       End Property

       ''' <summary>
       ''' The caption falls back to the language key TransLineNo, which is shared by name with
       ''' other lookups that use the same key.
       ''' </summary>
       Public ReadOnly Property Term1InvoiceLineID_TransLineNo_Label As String
           Get
               Dim label = ""
               If UserGetLabelDsc("Term1InvoiceLineID_TransLineNo", label) = False Then
                   Return XperiosLanguage.GetLanguageString("TransLineNo", "Trans Line No")
               End If
               Return label
           End Get
       End Property

       Public ReadOnly Property Term1InvoiceLineID_TransLineNo_Visible As Boolean
           Get
               Dim tmpCheck = UserCodeCheckVisibility("Term1InvoiceLineID_TransLineNo")
               Select Case tmpCheck
                   Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                       Return False
                   Case TortenixCoreEnums.CheckVisibilityEnum.Show
                       Return True
                   Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                       Select Case ViewMode
                           Case ViewModeEnum.Browse
                               ' Zero is the only value treated as empty. For example, TransLineNo
                               ' 0 in Browse returns False, while 3 falls through and returns
                               ' True.
                               If Term1InvoiceLineID_TransLineNo = 0 Then Return False
                       End Select
                       Return True
               End Select
               Return False
           End Get
       End Property

       ''' <summary>
       ''' VATCode is typed as a non-nullable Guid, so, like TransID, it has no empty state for the
       ''' visibility rule to test.
       ''' </summary>
       <VSEditor("tblDLInvoiceLine", "VATCode")>
       Public ReadOnly Property Term1InvoiceLineID_VATCode As Guid
           Get
               If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

               Return Term1InvoiceLineID_DLInvoiceLineLK?.VATCode
           End Get
       End Property

       ''' <summary>
       ''' The fallback default text for VATCode has no space inserted, unlike most captions here.
       ''' </summary>
       Public ReadOnly Property Term1InvoiceLineID_VATCode_Label As String
           Get
               Dim label = ""
               If UserGetLabelDsc("Term1InvoiceLineID_VATCode", label) = False Then
                   Return XperiosLanguage.GetLanguageString("VATCode", "VATCode")
               End If
               Return label
           End Get
       End Property

       ''' <summary>
       ''' Apart from the user hook, VATCode is always visible, because the Browse branch makes no
       ''' test.
       ''' </summary>
       Public ReadOnly Property Term1InvoiceLineID_VATCode_Visible As Boolean
           Get
               Dim tmpCheck = UserCodeCheckVisibility("Term1InvoiceLineID_VATCode")
               Select Case tmpCheck
                   Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                       Return False
                   Case TortenixCoreEnums.CheckVisibilityEnum.Show
                       Return True
                   Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                       Select Case ViewMode
                           Case ViewModeEnum.Browse
                           Case Else
                       End Select
                       Return True
               End Select
               Return False
           End Get
       End Property

       ''' <summary>
       ''' The rate is a Decimal, and design mode returns 1, which gives the designer a non-zero
       ''' rate to show.
       ''' </summary>
       <VSEditor("tblDLInvoiceLine", "VATRate")>
       Public ReadOnly Property Term1InvoiceLineID_VATRate As Decimal
           Get
               If Bootstrapper.IsDesignMode Then Return 1

               Return Term1InvoiceLineID_DLInvoiceLineLK?.VATRate
           End Get
       End Property

       ''' <summary>
       ''' Unlike the money fields, the rate fallback uses a bare {0} with no currency format. A
       ''' rate of 15 therefore renders as 15, and 15.5 renders with the culture's own decimal
       ''' separator.
       ''' </summary>
       Public ReadOnly Property Term1InvoiceLineID_VATRate_Formatted As String
           Get
               Dim label = ""
               ' UserGetFormattedValue is keyed by the value property's name, not the _Formatted
               ' name, so one key serves the override for both display text and raw value lookups.
               If UserGetFormattedValue("Term1InvoiceLineID_VATRate", label) = False Then
                   Return String.Format("{0}", Term1InvoiceLineID_VATRate)
               End If
               Return label
           End Get
       End Property

       Public ReadOnly Property Term1InvoiceLineID_VATRate_Label As String
           Get
               Dim label = ""
               If UserGetLabelDsc("Term1InvoiceLineID_VATRate", label) = False Then
                   Return XperiosLanguage.GetLanguageString("VATRate", "VATRate")
               End If
               Return label
           End Get
       End Property

       Public ReadOnly Property Term1InvoiceLineID_VATRate_Visible As Boolean
           Get
               Dim tmpCheck = UserCodeCheckVisibility("Term1InvoiceLineID_VATRate")
               Select Case tmpCheck
                   Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                       Return False
                   Case TortenixCoreEnums.CheckVisibilityEnum.Show
                       Return True
                   Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                       Select Case ViewMode
                           Case ViewModeEnum.Browse
                               ' A zero rate hides the field while browsing, so a zero-rated line
                               ' shows no VAT rate. Any non-zero rate, even 0.01, keeps it shown.
                               If Term1InvoiceLineID_VATRate = 0 Then Return False
                       End Select
                       Return True
               End Select
               Return False
           End Get
       End Property

       ''' <summary>
       ''' The cost is a Decimal read from the invoice line lookup. In Browse, zero doubles as the
       ''' empty case.
       ''' </summary>
       <VSEditor("tblDLInvoiceLine", "Cost")>
       Public ReadOnly Property Term1InvoiceLineID_Cost As Decimal
           Get
               If Bootstrapper.IsDesignMode Then Return 1

               Return Term1InvoiceLineID_DLInvoiceLineLK?.Cost
           End Get
       End Property

       Public ReadOnly Property Term1InvoiceLineID_Cost_Formatted As String
           Get
               Dim label = ""
               If UserGetFormattedValue("Term1InvoiceLineID_Cost", label) = False Then
                   ' The c format specifier renders currency for the current culture. For example,
                   ' 12.5 under an en-US culture becomes $12.50, with the symbol and decimals
                   ' chosen by the culture.
                   Return String.Format("{0:c}", Term1InvoiceLineID_Cost)
               End If
               Return label
           End Get
       End Property

       Public ReadOnly Property Term1InvoiceLineID_Cost_Label As String
           Get
               Dim label = ""
               If UserGetLabelDsc("Term1InvoiceLineID_Cost", label) = False Then
                   Return XperiosLanguage.GetLanguageString("Cost", "Cost")
               End If
               Return label
           End Get
       End Property

       Public ReadOnly Property Term1InvoiceLineID_Cost_Visible As Boolean
           Get
               Dim tmpCheck = UserCodeCheckVisibility("Term1InvoiceLineID_Cost")
               Select Case tmpCheck
                   Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                       Return False
                   Case TortenixCoreEnums.CheckVisibilityEnum.Show
                       Return True
                   Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                       Select Case ViewMode
                           Case ViewModeEnum.Browse
                               ' A zero cost hides the field in Browse, so a free line shows no
                               ' cost rather than a zero currency figure. Negative costs are
                               ' non-zero and stay visible.
                               If Term1InvoiceLineID_Cost = 0 Then Return False
                       End Select
                       Return True
               End Select
               Return False
           End Get
       End Property

       ''' <summary>
       ''' The subsidy reference is a nullable Guid, so a line with no subsidy reads as Nothing
       ''' rather than as a Guid value.
       ''' </summary>
       <VSEditor("tblDLInvoiceLine", "Subsidy")>
       Public ReadOnly Property Term1InvoiceLineID_Subsidy As Guid?
           Get
               If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

               ' Yields Nothing both when there is no invoice line lookup and when the line has no
               ' subsidy. The visibility rule treats the two cases the same way.
               Return Term1InvoiceLineID_DLInvoiceLineLK?.Subsidy
           End Get
       End Property

       Public ReadOnly Property Term1InvoiceLineID_Subsidy_Label As String
           Get
               Dim label = ""
               If UserGetLabelDsc("Term1InvoiceLineID_Subsidy", label) = False Then
                   Return XperiosLanguage.GetLanguageString("Subsidy", "Subsidy")
               End If
               Return label
           End Get
       End Property

       Public ReadOnly Property Term1InvoiceLineID_Subsidy_Visible As Boolean
           Get
               Dim tmpCheck = UserCodeCheckVisibility("Term1InvoiceLineID_Subsidy")
               Select Case tmpCheck
                   Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                       Return False
                   Case TortenixCoreEnums.CheckVisibilityEnum.Show
                       Return True
                   Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                       Select Case ViewMode
                           Case ViewModeEnum.Browse
                               ' In Browse, an unsubsidised line or a missing invoice line hides
                               ' the field.
                               If Term1InvoiceLineID_Subsidy Is Nothing Then Return False
                       End Select
                       Return True
               End Select
               Return False
           End Get
       End Property

       ''' <summary>
       ''' The subsidy amount is kept as a separate Decimal from the subsidy reference above. Each
       ''' has its own visibility test, so either can show without the other.
       ''' </summary>
       <VSEditor("tblDLInvoiceLine", "SubsidyAmt")>
       Public ReadOnly Property Term1InvoiceLineID_SubsidyAmt As Decimal
           Get
               If Bootstrapper.IsDesignMode Then Return 1

               Return Term1InvoiceLineID_DLInvoiceLineLK?.SubsidyAmt
           End Get
       End Property

       Public ReadOnly Property Term1InvoiceLineID_SubsidyAmt_Formatted As String
           Get
               Dim label = ""
               If UserGetFormattedValue("Term1InvoiceLineID_SubsidyAmt", label) = False Then
                   ' The amount is formatted with the culture's currency pattern unless the user
                   ' hook supplies its own text.
                   Return String.Format("{0:c}", Term1InvoiceLineID_SubsidyAmt)
               End If
               Return label
           End Get
       End Property

       Public ReadOnly Property Term1InvoiceLineID_SubsidyAmt_Label As String
           Get
               Dim label = ""
               If UserGetLabelDsc("Term1InvoiceLineID_SubsidyAmt", label) = False Then
                   Return XperiosLanguage.GetLanguageString("SubsidyAmt", "Subsidy Amt")
               End If
               Return label
           End Get
       End Property

       Public ReadOnly Property Term1InvoiceLineID_SubsidyAmt_Visible As Boolean
           Get
               Dim tmpCheck = UserCodeCheckVisibility("Term1InvoiceLineID_SubsidyAmt")
               Select Case tmpCheck
                   Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                       Return False
                   Case TortenixCoreEnums.CheckVisibilityEnum.Show
                       Return True
                   Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                       Select Case ViewMode
                           Case ViewModeEnum.Browse
                               ' Only an exact zero hides the amount while browsing, so a subsidy
                               ' reference with a zero amount shows the reference but not the
                               ' amount.
                               If Term1InvoiceLineID_SubsidyAmt = 0 Then Return False
                       End Select
                       Return True
               End Select
               Return False
           End Get
       End Property

       ''' <summary>
       ''' A nullable Guid links to another transaction line. Nothing means no such link, and that
       ''' hides the field in Browse.
       ''' </summary>
       <VSEditor("tblDLInvoiceLine", "SubsidyTransLineID")>
       Public ReadOnly Property Term1InvoiceLineID_SubsidyTransLineID As Guid?
           Get
               If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

               Return Term1InvoiceLineID_DLInvoiceLineLK?.SubsidyTransLineID
           End Get
       End Property

       Public ReadOnly Property Term1InvoiceLineID_SubsidyTransLineID_Label As String
           Get
               Dim label = ""
               If UserGetLabelDsc("Term1InvoiceLineID_SubsidyTransLineID", label) = False Then
                   ' The fallback caption splits the column name into words, and the language key
                   ' stays the unsplit column name.
                   Return XperiosLanguage.GetLanguageString("SubsidyTransLineID", "Subsidy Trans Line ID")
               End If
               Return label
           End Get
       End Property

       Public ReadOnly Property Term1InvoiceLineID_SubsidyTransLineID_Visible As Boolean
           Get
               Dim tmpCheck = UserCodeCheckVisibility("Term1InvoiceLineID_SubsidyTransLineID")
               Select Case tmpCheck
                   Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                       Return False
                   Case TortenixCoreEnums.CheckVisibilityEnum.Show
                       Return True
                   Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                       Select Case ViewMode
                           Case ViewModeEnum.Browse
                               ' Hidden in Browse whenever the linked line ID is Nothing.
                               ' Otherwise the unspecified setting shows it.
                               If Term1InvoiceLineID_SubsidyTransLineID Is Nothing Then Return False
                       End Select
                       Return True
               End Select
               Return False
           End Get
       End Property

       ''' <summary>
       ''' Bursary1 and Bursary2 form a pair of independent nullable references. Each is hidden
       ''' separately in Browse when it is Nothing.
       ''' </summary>
       <VSEditor("tblDLInvoiceLine", "Bursary1")>
       Public ReadOnly Property Term1InvoiceLineID_Bursary1 As Guid?
           Get
               If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

               Return Term1InvoiceLineID_DLInvoiceLineLK?.Bursary1
           End Get
       End Property

       Public ReadOnly Property Term1InvoiceLineID_Bursary1_Label As String
           Get
               Dim label = ""
               If UserGetLabelDsc("Term1InvoiceLineID_Bursary1", label) = False Then
                   Return XperiosLanguage.GetLanguageString("Bursary1", "Bursary 1")
               End If
               Return label
           End Get
       End Property

       Public ReadOnly Property Term1InvoiceLineID_Bursary1_Visible As Boolean
           Get
               Dim tmpCheck = UserCodeCheckVisibility("Term1InvoiceLineID_Bursary1")
               Select Case tmpCheck
                   Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                       Return False
                   Case TortenixCoreEnums.CheckVisibilityEnum.Show
                       Return True
                   Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                       Select Case ViewMode
                           Case ViewModeEnum.Browse
                               ' A line carrying only a second bursary still hides this
                               ' first-bursary field in Browse, because the two checks do not look
                               ' at each other.
                               If Term1InvoiceLineID_Bursary1 Is Nothing Then Return False
                       End Select
                       Return True
               End Select
               Return False
           End Get
       End Property

       ''' <summary>
       ''' This second bursary reference follows the same design-mode and lookup path as Bursary1,
       ''' reading its own column.
       ''' </summary>
       <VSEditor("tblDLInvoiceLine", "Bursary2")>
       Public ReadOnly Property Term1InvoiceLineID_Bursary2 As Guid?
           Get
               If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

               Return Term1InvoiceLineID_DLInvoiceLineLK?.Bursary2
           End Get
       End Property

       Public ReadOnly Property Term1InvoiceLineID_Bursary2_Label As String
           Get
               Dim label = ""
               If UserGetLabelDsc("Term1InvoiceLineID_Bursary2", label) = False Then
                   Return XperiosLanguage.GetLanguageString("Bursary2", "Bursary 2")
               End If
               Return label
           End Get
       End Property

       Public ReadOnly Property Term1InvoiceLineID_Bursary2_Visible As Boolean
           Get
               Dim tmpCheck = UserCodeCheckVisibility("Term1InvoiceLineID_Bursary2")
               Select Case tmpCheck
                   Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                       Return False
                   Case TortenixCoreEnums.CheckVisibilityEnum.Show
                       Return True
                   Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                       Select Case ViewMode
                           Case ViewModeEnum.Browse
                               ' Nothing hides the second bursary while browsing, independently of
                               ' Bursary1.
                               If Term1InvoiceLineID_Bursary2 Is Nothing Then Return False
                       End Select
                       Return True
               End Select
               Return False
           End Get
       End Property

       ''' <summary>
       ''' The amount for the first bursary is a Decimal, and its zero test is separate from the
       ''' Bursary1 reference test.
       ''' </summary>
       <VSEditor("tblDLInvoiceLine", "Bursary1Amt")>
       Public ReadOnly Property Term1InvoiceLineID_Bursary1Amt As Decimal
           Get
               If Bootstrapper.IsDesignMode Then Return 1

               Return Term1InvoiceLineID_DLInvoiceLineLK?.Bursary1Amt
           End Get
       End Property

       Public ReadOnly Property Term1InvoiceLineID_Bursary1Amt_Formatted As String
           Get
               Dim label = ""
               If UserGetFormattedValue("Term1InvoiceLineID_Bursary1Amt", label) = False Then
                   ' Uses the currency format when the hook does not supply text. The design-mode
                   ' value 1 therefore previews as one currency unit in the current culture.
                   Return String.Format("{0:c}", Term1InvoiceLineID_Bursary1Amt)
               End If
               Return label
           End Get
       End Property

       Public ReadOnly Property Term1InvoiceLineID_Bursary1Amt_Label As String
           Get
               Dim label = ""
               If UserGetLabelDsc("Term1InvoiceLineID_Bursary1Amt", label) = False Then
                   Return XperiosLanguage.GetLanguageString("Bursary1Amt", "Bursary 1 Amt")
               End If
               Return label
           End Get
       End Property

       Public ReadOnly Property Term1InvoiceLineID_Bursary1Amt_Visible As Boolean
           Get
               Dim tmpCheck = UserCodeCheckVisibility("Term1InvoiceLineID_Bursary1Amt")
               Select Case tmpCheck
                   Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                       Return False
                   Case TortenixCoreEnums.CheckVisibilityEnum.Show
                       Return True
                   Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                       Select Case ViewMode
                           Case ViewModeEnum.Browse
                               ' A zero first-bursary amount hides the field in Browse, even if
                               ' the Bursary1 reference is set.
                               If Term1InvoiceLineID_Bursary1Amt = 0 Then Return False
                       End Select
                       Return True
               End Select
               Return False
           End Get
       End Property

       ''' <summary>
       ''' The second bursary amount pairs with Bursary2 in the same way that Bursary1Amt pairs with
       ''' Bursary1.
       ''' </summary>
       <VSEditor("tblDLInvoiceLine", "Bursary2Amt")>
       Public ReadOnly Property Term1InvoiceLineID_Bursary2Amt As Decimal
           Get
               If Bootstrapper.IsDesignMode Then Return 1

               Return Term1InvoiceLineID_DLInvoiceLineLK?.Bursary2Amt
           End Get
       End Property

       Public ReadOnly Property Term1InvoiceLineID_Bursary2Amt_Formatted As String
           Get
               Dim label = ""
               If UserGetFormattedValue("Term1InvoiceLineID_Bursary2Amt", label) = False Then
                   ' Currency-formatted under the current culture unless UserGetFormattedValue
                   ' returns True for the Bursary2Amt key.
                   Return String.Format("{0:c}", Term1InvoiceLineID_Bursary2Amt)
               End If
               Return label
           End Get
       End Property

       Public ReadOnly Property Term1InvoiceLineID_Bursary2Amt_Label As String
           Get
               Dim label = ""
               If UserGetLabelDsc("Term1InvoiceLineID_Bursary2Amt", label) = False Then
                   Return XperiosLanguage.GetLanguageString("Bursary2Amt", "Bursary 2 Amt")
               End If
               Return label
           End Get
       End Property

       Public ReadOnly Property Term1InvoiceLineID_Bursary2Amt_Visible As Boolean
           Get
               Dim tmpCheck = UserCodeCheckVisibility("Term1InvoiceLineID_Bursary2Amt")
               Select Case tmpCheck
                   Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                       Return False
                   Case TortenixCoreEnums.CheckVisibilityEnum.Show
                       Return True
                   Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                       Select Case ViewMode
                           Case ViewModeEnum.Browse
                               ' Only an exact zero hides the second bursary amount while
                               ' browsing, and any other amount shows it.
                               If Term1InvoiceLineID_Bursary2Amt = 0 Then Return False
                       End Select
                       Return True
               End Select
               Return False
           End Get
       End Property

       ''' <summary>
       ''' Remission is a nullable Guid reference. In Browse, a line without one hides the field.
       ''' </summary>
       <VSEditor("tblDLInvoiceLine", "Remission")>
       Public ReadOnly Property Term1InvoiceLineID_Remission As Guid?
           Get
               If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

               Return Term1InvoiceLineID_DLInvoiceLineLK?.Remission
           End Get
       End Property

       Public ReadOnly Property Term1InvoiceLineID_Remission_Label As String
           Get
               Dim label = ""
               If UserGetLabelDsc("Term1InvoiceLineID_Remission", label) = False Then
                   Return XperiosLanguage.GetLanguageString("Remission", "Remission")
               End If
               Return label
           End Get
       End Property

       Public ReadOnly Property Term1InvoiceLineID_Remission_Visible As Boolean
           Get
               Dim tmpCheck = UserCodeCheckVisibility("Term1InvoiceLineID_Remission")
               Select Case tmpCheck
                   Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                       Return False
                   Case TortenixCoreEnums.CheckVisibilityEnum.Show
                       Return True
                   Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                       Select Case ViewMode
                           Case ViewModeEnum.Browse
                               ' Nothing covers both a missing invoice line lookup and a line with
                               ' no remission.
                               If Term1InvoiceLineID_Remission Is Nothing Then Return False
                       End Select
                       Return True
               End Select
               Return False
           End Get
       End Property

       ''' <summary>
       ''' The remission amount is a Decimal, with the same design-mode value 1 and zero-hides rule
       ''' as the other amounts.
       ''' </summary>
       <VSEditor("tblDLInvoiceLine", "RemissionAmt")>
       Public ReadOnly Property Term1InvoiceLineID_RemissionAmt As Decimal
           Get
               If Bootstrapper.IsDesignMode Then Return 1

               Return Term1InvoiceLineID_DLInvoiceLineLK?.RemissionAmt
           End Get
       End Property

       Public ReadOnly Property Term1InvoiceLineID_RemissionAmt_Formatted As String
           Get
               Dim label = ""
               If UserGetFormattedValue("Term1InvoiceLineID_RemissionAmt", label) = False Then
                   ' The c format places the culture's currency symbol and decimals on the amount.
                   ' For example, 7 renders as $7.00 under en-US.
                   Return String.Format("{0:c}", Term1InvoiceLineID_RemissionAmt)
               End If
               Return label
           End Get
       End Property

       Public ReadOnly Property Term1InvoiceLineID_RemissionAmt_Label As String
           Get
               Dim label = ""
               If UserGetLabelDsc("Term1InvoiceLineID_RemissionAmt", label) = False Then
                   Return XperiosLanguage.GetLanguageString("RemissionAmt", "Remission Amt")
               End If
               Return label
           End Get
       End Property

       Public ReadOnly Property Term1InvoiceLineID_RemissionAmt_Visible As Boolean
           Get
               Dim tmpCheck = UserCodeCheckVisibility("Term1InvoiceLineID_RemissionAmt")
               Select Case tmpCheck
                   Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                       Return False
                   Case TortenixCoreEnums.CheckVisibilityEnum.Show
                       Return True
                   Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                       Select Case ViewMode
                           Case ViewModeEnum.Browse
                               ' A zero remission amount is hidden while browsing, and a non-zero
                               ' amount is shown.
                               If Term1InvoiceLineID_RemissionAmt = 0 Then Return False
                       End Select
                       Return True
               End Select
               Return False
           End Get
       End Property

       ''' <summary>
       ''' DiscountCodeID is a nullable Guid taken from the invoice line lookup. Only its value and
       ''' label appear in this part of the class.
       ''' </summary>
       <VSEditor("tblDLInvoiceLine", "DiscountCodeID")>
       Public ReadOnly Property Term1InvoiceLineID_DiscountCodeID As Guid?
           Get
               If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

               ' Returns Nothing when the invoice line lookup is missing or carries no discount
               ' code.
               Return Term1InvoiceLineID_DLInvoiceLineLK?.DiscountCodeID
           End Get
       End Property

       Public ReadOnly Property Term1InvoiceLineID_DiscountCodeID_Label As String
           Get
               Dim label = ""
               ' The caption override key is the full property name. When the hook returns False,
               ' the language key DiscountCodeID supplies the default caption.
               If UserGetLabelDsc("Term1InvoiceLineID_DiscountCodeID", label) = False Then
                   Return XperiosLanguage.GetLanguageString("DiscountCodeID", "Discount Code ID")
               End If
               Return label
           End Get
       End Property

   End Class
