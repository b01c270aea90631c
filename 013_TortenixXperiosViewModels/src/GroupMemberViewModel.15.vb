' Exposes read-only display values for a group member, drawn from two related lookup records: the
' debtor contact and the discount code. Each field comes with a label and a visibility flag. Every
' value getter returns a fixed placeholder in design mode. Otherwise it reads the lookup through a
' null-conditional access, so a missing lookup gives Nothing or, for numbers, zero. Labels ask
' UserGetLabelDsc first and fall back to the language table. Visibility flags ask
' UserCodeCheckVisibility first, and only a Notspecified answer lets card view hide empty fields;
' that check calls the value getter again, because nothing is cached between calls.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class GroupMemberViewModel

#Region "Debtor_PostCode"

    ''' <summary>
    ''' Caption for the debtor post code. A caption supplied through UserGetLabelDsc wins; otherwise
    ''' the shared language key PostCode is looked up, with "Post Code" passed as the default text.
    ''' </summary>
    Public ReadOnly Property Debtor_PostCode_Label As String
        Get
            ' Starts empty and is handed to UserGetLabelDsc, whose True result means dsc already
            ' holds the caption to return.
            Dim dsc As String = ""
            ' A False result means no user caption was found, so the language lookup fills dsc
            ' instead.
            If Me.UserGetLabelDsc("Debtor_PostCode", dsc) = False Then
                dsc = xperiosLanguage.GetLanguageString("PostCode", "Post Code") 'Post Code
            End If
            Return dsc
        End Get
    End Property

    ''' <summary>
    ''' Visibility is decided in three tiers. An explicit Hide or Show from UserCodeCheckVisibility
    ''' is final. Notspecified falls through to the view-mode rule. Any other enum value hides the
    ''' field.
    ''' </summary>
    Public ReadOnly Property Debtor_PostCode_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Debtor_PostCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Only card view applies the emptiness test; every other view mode drops to
                    ' the Return True below.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Card Then
                        ' VB's = on strings treats Nothing and "" as equal. So a post code of ""
                        ' and a missing debtor lookup (giving Nothing) both yield True here and
                        ' hide the field, while any non-empty text shows it.
                        If Debtor_PostCode = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    End If
                    ' Outside card view the post code stays visible even when it is empty.
                    Return True
                ' Reached only for an enum value other than Hide, Show or Notspecified; such a
                ' field is hidden rather than shown.
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region
#Region "Debtor_Email"

    ''' <summary>
    ''' Pass-through of the debtor lookup's Email. The VSEditor attribute carries table tblContact,
    ''' column Email and a 100-character length as metadata, and this getter does not check that
    ''' length itself.
    ''' </summary>
    <VSEditor("tblContact", "Email", MaxLength:=100)>
    Public ReadOnly Property Debtor_Email As String
        Get
            ' In design mode the lookup is never touched and a fixed placeholder comes back. Being
            ' non-empty, it keeps Debtor_Email_Visible True in card view at design time.
            If Bootstrapper.IsDesignMode Then Return "(Email Value)"
            ' The ?. operator returns Nothing instead of throwing when Debtor_DebtorLK is Nothing,
            ' so callers of this property must accept a Nothing email.
            Return Me.Debtor_DebtorLK?.Email
        End Get
    End Property

    Public ReadOnly Property Debtor_Email_Label As String
        Get
            Dim dsc As String = ""
            If Me.UserGetLabelDsc("Debtor_Email", dsc) = False Then
                ' The language key Email is also used by DiscountCodeID_Email_Label. One
                ' translation entry therefore drives both captions unless a user caption overrides
                ' either one.
                dsc = xperiosLanguage.GetLanguageString("Email", "Email") 'Email
            End If
            Return dsc
        End Get
    End Property

    Public ReadOnly Property Debtor_Email_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Debtor_Email")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Card Then
                        ' Card-view example: a debtor whose Email is "", or no debtor lookup at
                        ' all, makes this test True and hides the field; any non-empty email shows
                        ' it.
                        If Debtor_Email = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region
#Region "Debtor_FinanceEmail"

    ''' <summary>
    ''' FinanceEmail is a separate column on the same debtor record, read the same way. An empty
    ''' FinanceEmail does not fall back to Email here.
    ''' </summary>
    <VSEditor("tblContact", "FinanceEmail", MaxLength:=100)>
    Public ReadOnly Property Debtor_FinanceEmail As String
        Get
            ' Design mode returns a placeholder that differs from the Email one, so the two fields
            ' can be told apart in a preview.
            If Bootstrapper.IsDesignMode Then Return "(FinanceEmail Value)"
            Return Me.Debtor_DebtorLK?.FinanceEmail
        End Get
    End Property

    Public ReadOnly Property Debtor_FinanceEmail_Label As String
        Get
            Dim dsc As String = ""
            If Me.UserGetLabelDsc("Debtor_FinanceEmail", dsc) = False Then
                ' The key is FinanceEmail and the default text is "Finance Email"; a user caption
                ' set for Debtor_Email does not carry over to this field.
                dsc = xperiosLanguage.GetLanguageString("FinanceEmail", "Finance Email") 'Finance Email
            End If
            Return dsc
        End Get
    End Property

    Public ReadOnly Property Debtor_FinanceEmail_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Debtor_FinanceEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Card Then
                        ' Each read of this flag re-runs the Debtor_FinanceEmail getter, so the
                        ' result tracks the current lookup rather than a cached copy.
                        If Debtor_FinanceEmail = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region
#Region "Debtor_Mobile1"

    ''' <summary>
    ''' Mobile1 carries a 20-character metadata length. The getter returns whatever text the lookup
    ''' holds, with no trimming or formatting of the number.
    ''' </summary>
    <VSEditor("tblContact", "Mobile1", MaxLength:=20)>
    Public ReadOnly Property Debtor_Mobile1 As String
        Get
            ' Placeholder text in design mode; like the other string placeholders, it is non-empty
            ' and so counts as present for card-view visibility.
            If Bootstrapper.IsDesignMode Then Return "(Mobile1 Value)"
            Return Me.Debtor_DebtorLK?.Mobile1
        End Get
    End Property

    Public ReadOnly Property Debtor_Mobile1_Label As String
        Get
            Dim dsc As String = ""
            If Me.UserGetLabelDsc("Debtor_Mobile1", dsc) = False Then
                ' The fallback caption "Mobile 1" keeps the digit of the column name; the language
                ' key matches the column name Mobile1.
                dsc = xperiosLanguage.GetLanguageString("Mobile1", "Mobile 1") 'Mobile 1
            End If
            Return dsc
        End Get
    End Property

    Public ReadOnly Property Debtor_Mobile1_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Debtor_Mobile1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Card Then
                        ' In card view a debtor without a mobile number, or with no lookup, loses
                        ' the Mobile 1 row; other views keep it.
                        If Debtor_Mobile1 = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region
#Region "Debtor_LandLine1"

    ''' <summary>
    ''' LandLine1 is read from the debtor lookup exactly as Mobile1 is, with the same 20-character
    ''' metadata length and no formatting.
    ''' </summary>
    <VSEditor("tblContact", "LandLine1", MaxLength:=20)>
    Public ReadOnly Property Debtor_LandLine1 As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(LandLine1 Value)"
            Return Me.Debtor_DebtorLK?.LandLine1
        End Get
    End Property

    Public ReadOnly Property Debtor_LandLine1_Label As String
        Get
            Dim dsc As String = ""
            If Me.UserGetLabelDsc("Debtor_LandLine1", dsc) = False Then
                dsc = xperiosLanguage.GetLanguageString("LandLine1", "Land Line 1") 'Land Line 1
            End If
            Return dsc
        End Get
    End Property

    Public ReadOnly Property Debtor_LandLine1_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Debtor_LandLine1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Card Then
                        ' The same VB string rule applies: Nothing from a missing lookup compares
                        ' equal to "", so the land line hides in card view.
                        If Debtor_LandLine1 = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region
#Region "Debtor_ZendevioContactID"

    ''' <summary>
    ''' Nullable Guid from the debtor lookup. Reading a Guid? member through ?. yields Nothing both
    ''' when the lookup is missing and when the column itself holds no value.
    ''' </summary>
    <VSEditor("tblContact", "ZendevioContactID")>
    Public ReadOnly Property Debtor_ZendevioContactID As Guid?
        Get
            ' The design-mode placeholder is a parsed Guid rather than Nothing, so card-view
            ' visibility treats the field as present at design time.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return Me.Debtor_DebtorLK?.ZendevioContactID
        End Get
    End Property

    Public ReadOnly Property Debtor_ZendevioContactID_Label As String
        Get
            Dim dsc As String = ""
            If Me.UserGetLabelDsc("Debtor_ZendevioContactID", dsc) = False Then
                ' Caption falls back to the language key ZendevioContactID with default text
                ' "Zendevio Contact ID".
                dsc = xperiosLanguage.GetLanguageString("ZendevioContactID", "Zendevio Contact ID") 'Zendevio Contact ID
            End If
            Return dsc
        End Get
    End Property

    Public ReadOnly Property Debtor_ZendevioContactID_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Debtor_ZendevioContactID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Card Then
                        ' For a Guid? the emptiness test is Is Nothing rather than = "". Any
                        ' assigned Guid counts as present and shows the field; only an unset value
                        ' or missing lookup hides it.
                        If Debtor_ZendevioContactID Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region
#Region "Debtor_BlockAllCommunication"

    ''' <summary>
    ''' Exposed as a plain Boolean, taken from the debtor lookup's BlockAllCommunication column.
    ''' </summary>
    <VSEditor("tblContact", "BlockAllCommunication")>
    Public ReadOnly Property Debtor_BlockAllCommunication As Boolean
        Get
            ' Design mode reports False, so previews show communication as not blocked.
            If Bootstrapper.IsDesignMode Then Return False
            Return Me.Debtor_DebtorLK?.BlockAllCommunication
        End Get
    End Property

    Public ReadOnly Property Debtor_BlockAllCommunication_Label As String
        Get
            Dim dsc As String = ""
            If Me.UserGetLabelDsc("Debtor_BlockAllCommunication", dsc) = False Then
                ' The language key BlockAllCommunication with default "Block All Communication" is
                ' used when no user caption exists.
                dsc = xperiosLanguage.GetLanguageString("BlockAllCommunication", "Block All Communication") 'Block All Communication
            End If
            Return dsc
        End Get
    End Property

    Public ReadOnly Property Debtor_BlockAllCommunication_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Debtor_BlockAllCommunication")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' A Boolean has no empty state, so under Notspecified both the card-view
                    ' branch and the fallthrough return True. The flag is shown in every view mode
                    ' unless a user setting hides it.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Card Then
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region
#Region "Debtor_Archive"

    ''' <summary>
    ''' Caption for the debtor archive flag, using language key Archive with the same word as
    ''' default text.
    ''' </summary>
    Public ReadOnly Property Debtor_Archive_Label As String
        Get
            Dim dsc As String = ""
            If Me.UserGetLabelDsc("Debtor_Archive", dsc) = False Then
                dsc = xperiosLanguage.GetLanguageString("Archive", "Archive") 'Archive
            End If
            Return dsc
        End Get
    End Property

    Public ReadOnly Property Debtor_Archive_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Debtor_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Like the blocking flag, Archive is shown under Notspecified whatever the
                    ' view mode; only an explicit Hide or an unhandled enum value removes it.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Card Then
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region
#Region "DiscountCodeID_DiscountCode"

    ''' <summary>
    ''' This region and the ones after it read DiscountCodeID_DiscountCodeLK rather than the debtor
    ''' lookup. They therefore all become Nothing or zero together when the member has no discount
    ''' code lookup.
    ''' </summary>
    <VSEditor("tblDiscountCode", "DiscountCode", MaxLength:=50)>
    Public ReadOnly Property DiscountCodeID_DiscountCode As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(DiscountCode Value)"
            ' Returns the code text from the discount lookup, or Nothing when that lookup is
            ' missing.
            Return Me.DiscountCodeID_DiscountCodeLK?.DiscountCode
        End Get
    End Property

    Public ReadOnly Property DiscountCodeID_DiscountCode_Label As String
        Get
            Dim dsc As String = ""
            If Me.UserGetLabelDsc("DiscountCodeID_DiscountCode", dsc) = False Then
                dsc = xperiosLanguage.GetLanguageString("DiscountCode", "Discount Code") 'Discount Code
            End If
            Return dsc
        End Get
    End Property

    Public ReadOnly Property DiscountCodeID_DiscountCode_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("DiscountCodeID_DiscountCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Card Then
                        ' In card view an absent discount code (Nothing) or an empty one hides the
                        ' field; a code such as "SPRING" shows it.
                        If DiscountCodeID_DiscountCode = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region
#Region "DiscountCodeID_DiscountCodeDsc"

    ''' <summary>
    ''' DiscountCodeDsc carries a 255-character metadata length and is returned unchanged from the
    ''' discount lookup.
    ''' </summary>
    <VSEditor("tblDiscountCode", "DiscountCodeDsc", MaxLength:=255)>
    Public ReadOnly Property DiscountCodeID_DiscountCodeDsc As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(DiscountCodeDsc Value)"
            Return Me.DiscountCodeID_DiscountCodeLK?.DiscountCodeDsc
        End Get
    End Property

    Public ReadOnly Property DiscountCodeID_DiscountCodeDsc_Label As String
        Get
            Dim dsc As String = ""
            If Me.UserGetLabelDsc("DiscountCodeID_DiscountCodeDsc", dsc) = False Then
                ' The language key DiscountCodeDsc differs from the one DiscountCode uses, but
                ' both pass the same default text. Without a language entry or user caption, the
                ' two labels therefore read alike.
                dsc = xperiosLanguage.GetLanguageString("DiscountCodeDsc", "Discount Code") 'Discount Code
            End If
            Return dsc
        End Get
    End Property

    Public ReadOnly Property DiscountCodeID_DiscountCodeDsc_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("DiscountCodeID_DiscountCodeDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Card Then
                        ' Under Notspecified in card view, an empty description hides its row
                        ' independently of whether the code itself is shown.
                        If DiscountCodeID_DiscountCodeDsc = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region
#Region "DiscountCodeID_DiscountCodeType"

    ''' <summary>
    ''' A one-character type code; the Formatted property below turns the codes P and V into display
    ''' text.
    ''' </summary>
    <VSEditor("tblDiscountCode", "DiscountCodeType", MaxLength:=1)>
    Public ReadOnly Property DiscountCodeID_DiscountCodeType As String
        Get
            ' Design mode returns "P", one of the two codes the formatter recognises. Unless a
            ' user formatter intervenes, previews therefore read "Percentage".
            If Bootstrapper.IsDesignMode Then Return "P"
            Return Me.DiscountCodeID_DiscountCodeLK?.DiscountCodeType
        End Get
    End Property

    ''' <summary>
    ''' Display text for the type code. A value from UserGetFormattedValue takes precedence when
    ''' that call returns True; otherwise the built-in mapping below applies.
    ''' </summary>
    Public ReadOnly Property DiscountCodeID_DiscountCodeType_Formatted As String
        Get
            Dim txt As String = ""
            If Me.UserGetFormattedValue("DiscountCodeID_DiscountCodeType", txt) = True Then Return txt
            ' A missing lookup or unset type gives an empty string before any matching is
            ' attempted.
            If Me.DiscountCodeID_DiscountCodeType Is Nothing Then Return ""
            Select Case Me.DiscountCodeID_DiscountCodeType
                ' The results "Percentage" and "Value" are fixed English strings, not passed
                ' through xperiosLanguage as the labels are.
                Case "P"
                    Return "Percentage"
                Case "V"
                    Return "Value"
                ' Any code other than P or V formats as "", so an unknown code shows blank text
                ' rather than the raw letter.
                Case Else
                    Return ""
            End Select
        End Get
    End Property

    Public ReadOnly Property DiscountCodeID_DiscountCodeType_Label As String
        Get
            Dim dsc As String = ""
            If Me.UserGetLabelDsc("DiscountCodeID_DiscountCodeType", dsc) = False Then
                dsc = xperiosLanguage.GetLanguageString("DiscountCodeType", "Discount Code Type") 'Discount Code Type
            End If
            Return dsc
        End Get
    End Property

    Public ReadOnly Property DiscountCodeID_DiscountCodeType_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("DiscountCodeID_DiscountCodeType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Card Then
                        ' The test uses the raw code, not the formatted text. A code of "X"
                        ' therefore stays visible in card view even though it formats to "".
                        If DiscountCodeID_DiscountCodeType = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the Percentage option under its own key,
    ''' DiscountCodeID_DiscountCodeType_Percentage. It ignores view mode and the current code, so
    ''' Notspecified always shows the option.
    ''' </summary>
    Public ReadOnly Property DiscountCodeID_DiscountCodeType_Percentage_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("DiscountCodeID_DiscountCodeType_Percentage")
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
    ''' Same rule for the Value option under its own key, so a user setting can hide one option
    ''' while leaving the other visible.
    ''' </summary>
    Public ReadOnly Property DiscountCodeID_DiscountCodeType_Value_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("DiscountCodeID_DiscountCodeType_Value")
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
#Region "DiscountCodeID_DiscountCodeValue"

    ''' <summary>
    ''' A Single read through GetValueOrDefault. When the lookup is missing, the ?. result is
    ''' Nothing and reads as 0, indistinguishable from a stored zero.
    ''' </summary>
    <VSEditor("tblDiscountCode", "DiscountCodeValue")>
    Public ReadOnly Property DiscountCodeID_DiscountCodeValue As Single
        Get
            ' Design mode returns 1, a non-zero value, so the field passes the card-view
            ' visibility test in previews.
            If Bootstrapper.IsDesignMode Then Return 1
            Return (Me.DiscountCodeID_DiscountCodeLK?.DiscountCodeValue).GetValueOrDefault()
        End Get
    End Property

    ''' <summary>
    ''' Text for the discount value. A user formatter wins when UserGetFormattedValue returns True;
    ''' otherwise the plain number is formatted.
    ''' </summary>
    Public ReadOnly Property DiscountCodeID_DiscountCodeValue_Formatted As String
        Get
            Dim txt As String = ""
            If Me.UserGetFormattedValue("DiscountCodeID_DiscountCodeValue", txt) = True Then Return txt
            ' String.Format with {0} uses the current culture, so 2.5 renders as "2.5" or "2,5"
            ' depending on it. No percent or currency sign is added, whatever the type code says.
            Return String.Format("{0}", DiscountCodeID_DiscountCodeValue)
        End Get
    End Property

    Public ReadOnly Property DiscountCodeID_DiscountCodeValue_Label As String
        Get
            Dim dsc As String = ""
            If Me.UserGetLabelDsc("DiscountCodeID_DiscountCodeValue", dsc) = False Then
                ' The key DiscountCodeValue with default "Discount Code Value" labels the raw
                ' number and its formatted form alike.
                dsc = xperiosLanguage.GetLanguageString("DiscountCodeValue", "Discount Code Value") 'Discount Code Value
            End If
            Return dsc
        End Get
    End Property

    Public ReadOnly Property DiscountCodeID_DiscountCodeValue_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("DiscountCodeID_DiscountCodeValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Card Then
                        ' Comparing a Single with Nothing in VB compares it with 0. In card view
                        ' both a missing lookup and a genuine 0 hide the field, while 12.5 shows
                        ' it.
                        If DiscountCodeID_DiscountCodeValue = Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region
#Region "DiscountCodeID_NoOfUses"

    <VSEditor("tblDiscountCode", "NoOfUses")>
    Public ReadOnly Property DiscountCodeID_NoOfUses As Integer
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            ' Integer count read through GetValueOrDefault, so a missing discount lookup reads as
            ' 0 uses.
            Return (Me.DiscountCodeID_DiscountCodeLK?.NoOfUses).GetValueOrDefault()
        End Get
    End Property

    Public ReadOnly Property DiscountCodeID_NoOfUses_Label As String
        Get
            Dim dsc As String = ""
            If Me.UserGetLabelDsc("DiscountCodeID_NoOfUses", dsc) = False Then
                ' The fallback caption "No Of Uses" comes from language key NoOfUses.
                dsc = xperiosLanguage.GetLanguageString("NoOfUses", "No Of Uses") 'No Of Uses
            End If
            Return dsc
        End Get
    End Property

    Public ReadOnly Property DiscountCodeID_NoOfUses_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("DiscountCodeID_NoOfUses")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Card Then
                        ' = Nothing on an Integer means = 0. A code stored with 0 uses is hidden
                        ' in card view just like an absent one, while 3 shows it.
                        If DiscountCodeID_NoOfUses = Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region
#Region "DiscountCodeID_NoUsed"

    <VSEditor("tblDiscountCode", "NoUsed")>
    Public ReadOnly Property DiscountCodeID_NoUsed As Integer
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            ' Count read from the same discount lookup; design mode returns 1, like NoOfUses, so
            ' previews show a non-zero count.
            Return (Me.DiscountCodeID_DiscountCodeLK?.NoUsed).GetValueOrDefault()
        End Get
    End Property

    Public ReadOnly Property DiscountCodeID_NoUsed_Label As String
        Get
            Dim dsc As String = ""
            If Me.UserGetLabelDsc("DiscountCodeID_NoUsed", dsc) = False Then
                dsc = xperiosLanguage.GetLanguageString("NoUsed", "No Used") 'No Used
            End If
            Return dsc
        End Get
    End Property

    Public ReadOnly Property DiscountCodeID_NoUsed_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("DiscountCodeID_NoUsed")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Card Then
                        ' A count of 0 hides the field in card view. An unused code therefore
                        ' shows no NoUsed row there, while other views still display 0.
                        If DiscountCodeID_NoUsed = Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region
#Region "DiscountCodeID_Email"

    ''' <summary>
    ''' The email stored on the discount code record, distinct from Debtor_Email even though both
    ''' captions fall back to the language key Email.
    ''' </summary>
    <VSEditor("tblDiscountCode", "Email", MaxLength:=100)>
    Public ReadOnly Property DiscountCodeID_Email As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Email Value)"
            Return Me.DiscountCodeID_DiscountCodeLK?.Email
        End Get
    End Property

    Public ReadOnly Property DiscountCodeID_Email_Label As String
        Get
            Dim dsc As String = ""
            If Me.UserGetLabelDsc("DiscountCodeID_Email", dsc) = False Then
                ' A user caption keyed DiscountCodeID_Email can still tell this label apart from
                ' the debtor email label, which is keyed Debtor_Email.
                dsc = xperiosLanguage.GetLanguageString("Email", "Email") 'Email
            End If
            Return dsc
        End Get
    End Property

    Public ReadOnly Property DiscountCodeID_Email_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("DiscountCodeID_Email")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Card Then
                        ' In card view a discount code with no email, or no discount lookup, hides
                        ' this row regardless of the debtor's own email.
                        If DiscountCodeID_Email = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region
#Region "DiscountCodeID_ServiceType"

    ''' <summary>
    ''' Guid? taken from the discount lookup. The getter returns the raw identifier, not a
    ''' description of the service type it refers to.
    ''' </summary>
    <VSEditor("tblDiscountCode", "ServiceType")>
    Public ReadOnly Property DiscountCodeID_ServiceType As Guid?
        Get
            ' Design mode returns a parsed Guid rather than Nothing, so the Is Nothing test below
            ' treats it as present.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return Me.DiscountCodeID_DiscountCodeLK?.ServiceType
        End Get
    End Property

    Public ReadOnly Property DiscountCodeID_ServiceType_Label As String
        Get
            Dim dsc As String = ""
            If Me.UserGetLabelDsc("DiscountCodeID_ServiceType", dsc) = False Then
                dsc = xperiosLanguage.GetLanguageString("ServiceType", "Service Type") 'Service Type
            End If
            Return dsc
        End Get
    End Property

    Public ReadOnly Property DiscountCodeID_ServiceType_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("DiscountCodeID_ServiceType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Card Then
                        ' Hidden in card view only when no identifier is available. Any assigned
                        ' value shows the field, though the raw Guid is what gets displayed.
                        If DiscountCodeID_ServiceType Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region
#Region "DiscountCodeID_ActivitySection"

    ''' <summary>
    ''' Raw Guid? identifier from the discount lookup, Nothing whenever that lookup is missing or
    ''' the column is unset.
    ''' </summary>
    <VSEditor("tblDiscountCode", "ActivitySection")>
    Public ReadOnly Property DiscountCodeID_ActivitySection As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return Me.DiscountCodeID_DiscountCodeLK?.ActivitySection
        End Get
    End Property

    Public ReadOnly Property DiscountCodeID_ActivitySection_Label As String
        Get
            Dim dsc As String = ""
            If Me.UserGetLabelDsc("DiscountCodeID_ActivitySection", dsc) = False Then
                ' Fallback caption "Activity Section" under key ActivitySection.
                dsc = xperiosLanguage.GetLanguageString("ActivitySection", "Activity Section") 'Activity Section
            End If
            Return dsc
        End Get
    End Property

    Public ReadOnly Property DiscountCodeID_ActivitySection_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("DiscountCodeID_ActivitySection")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Card Then
                        ' Same Is Nothing rule as ServiceType: the field hides in card view only
                        ' without an identifier.
                        If DiscountCodeID_ActivitySection Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region
#Region "DiscountCodeID_ActivityLevel"

    ''' <summary>
    ''' Another raw Guid? from the discount lookup, read the same way as ActivitySection.
    ''' </summary>
    <VSEditor("tblDiscountCode", "ActivityLevel")>
    Public ReadOnly Property DiscountCodeID_ActivityLevel As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return Me.DiscountCodeID_DiscountCodeLK?.ActivityLevel
        End Get
    End Property

    Public ReadOnly Property DiscountCodeID_ActivityLevel_Label As String
        Get
            Dim dsc As String = ""
            If Me.UserGetLabelDsc("DiscountCodeID_ActivityLevel", dsc) = False Then
                dsc = xperiosLanguage.GetLanguageString("ActivityLevel", "Activity Level") 'Activity Level
            End If
            Return dsc
        End Get
    End Property

    Public ReadOnly Property DiscountCodeID_ActivityLevel_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("DiscountCodeID_ActivityLevel")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Card Then
                        ' Card view hides the activity level when it is Nothing, independently of
                        ' the section test above.
                        If DiscountCodeID_ActivityLevel Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region
#Region "DiscountCodeID_Audition"

    ''' <summary>
    ''' Audition identifier as a Guid? from the discount lookup; Nothing when that lookup is absent.
    ''' </summary>
    <VSEditor("tblDiscountCode", "Audition")>
    Public ReadOnly Property DiscountCodeID_Audition As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return Me.DiscountCodeID_DiscountCodeLK?.Audition
        End Get
    End Property

    Public ReadOnly Property DiscountCodeID_Audition_Label As String
        Get
            Dim dsc As String = ""
            If Me.UserGetLabelDsc("DiscountCodeID_Audition", dsc) = False Then
                ' The language key Audition with the same word as default text.
                dsc = xperiosLanguage.GetLanguageString("Audition", "Audition") 'Audition
            End If
            Return dsc
        End Get
    End Property

    Public ReadOnly Property DiscountCodeID_Audition_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("DiscountCodeID_Audition")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Card Then
                        ' Only an unset identifier hides the field in card view.
                        If DiscountCodeID_Audition Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region
#Region "DiscountCodeID_ExamSession"

    ''' <summary>
    ''' ExamSession follows the Guid? pattern used by ServiceType: a placeholder in design mode,
    ''' otherwise the lookup's value or Nothing.
    ''' </summary>
    <VSEditor("tblDiscountCode", "ExamSession")>
    Public ReadOnly Property DiscountCodeID_ExamSession As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return Me.DiscountCodeID_DiscountCodeLK?.ExamSession
        End Get
    End Property

    Public ReadOnly Property DiscountCodeID_ExamSession_Label As String
        Get
            Dim dsc As String = ""
            If Me.UserGetLabelDsc("DiscountCodeID_ExamSession", dsc) = False Then
                ' Caption for ExamSession: a user caption first, then language key ExamSession
                ' with default "Exam Session".
                dsc = xperiosLanguage.GetLanguageString("ExamSession", "Exam Session") 'Exam Session
            End If
            Return dsc
        End Get
    End Property
#End Region
End Class
