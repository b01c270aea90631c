' Provides read-only display properties on the adjustment view model for fields from two looked-up
' records: the debtor contact, read through Debtor_DebtorLK, and the discount code, read through
' DiscountCodeID_DiscountCodeLK. Each field follows one pattern. A value getter returns a
' placeholder in design mode and otherwise reads the lookup with a null-conditional. A _Label
' getter prefers a user hook and falls back to the language table. A _Visible getter lets a user
' hook force Hide or Show, and otherwise decides from ViewMode and whether the value is empty.
' Visibility getters call the value getters, so changing a value getter's design-mode or null
' result also changes when its field appears.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class DLAdjustmentViewModel

#Region "Debtor_AddressLine2"


    ''' <summary>
    ''' Decides whether the second address line is shown; it reads Debtor_AddressLine2 and uses the
    ''' same override-then-empty rule as every contact field below.
    ''' </summary>
    Public ReadOnly Property Debtor_AddressLine2_Visible As Boolean
        Get
            ' The user hook is consulted first, and its Hide or Show wins over every other rule;
            ' only Notspecified falls through to the view-mode test.
            Select Case UserCodeCheckVisibility("Debtor_AddressLine2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' With ViewMode = SingleRecord, an address line of "" gives False and
                        ' "Flat 2" gives True. VB string equality treats Nothing as equal to "",
                        ' so a Nothing value also hides the field.
                        Case ViewModes.SingleRecord : Return If(Debtor_AddressLine2 = "", False, True)
                        ' In every view mode other than SingleRecord, the field is shown even when
                        ' empty.
                        Case Else : Return True
                    End Select
                ' Any enum value other than Hide, Show and Notspecified hides the field rather
                ' than showing it.
                Case Else : Return False
            End Select
        End Get
    End Property

#End Region

#Region "Debtor_Town"

    ''' <summary>
    ''' The attribute arguments name tblContact's Town column with MaxLength 50; the getter itself
    ''' neither trims nor checks the length.
    ''' </summary>
    <VSEditor("tblContact", "Town", MaxLength:=50)>
    Public ReadOnly Property Debtor_Town As String
        Get
            ' Design mode returns fixed placeholder text, so a designer sees content and the
            ' SingleRecord visibility test treats the field as non-empty.
            If Bootstrapper.IsDesignMode Then Return "(Town Value)"
            ' The ?. operator yields Nothing instead of throwing when the debtor lookup is not
            ' set, and Debtor_Town_Visible then treats that Nothing as empty.
            Return Me.Debtor_DebtorLK?.Town
        End Get
    End Property

    ''' <summary>
    ''' Label resolution: when UserGetLabelDsc reports True, its dsc is returned unchanged;
    ''' otherwise the language key "Town" is looked up with "Town" as the fallback text.
    ''' </summary>
    Public ReadOnly Property Debtor_Town_Label As String
        Get
            ' Starts as "" so the returned label is "" if the hook reports True but leaves dsc
            ' untouched.
            Dim dsc As String = ""
            If Not UserGetLabelDsc("Debtor_Town", dsc) Then
                dsc = XperiosLanguage.GetLanguageString("Town", "Town")
            End If
            Return dsc
        End Get
    End Property

    ''' <summary>
    ''' Hook override first; then, in SingleRecord, an empty or Nothing town hides the field, and
    ''' every other view mode shows it.
    ''' </summary>
    Public ReadOnly Property Debtor_Town_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_Town")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' Debtor_Town is evaluated again here, so in design mode its placeholder
                        ' makes this branch return True.
                        Case ViewModes.SingleRecord : Return If(Debtor_Town = "", False, True)
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

#End Region

#Region "Debtor_County"

    ''' <summary>
    ''' The attribute arguments name tblContact's County column with MaxLength 50.
    ''' </summary>
    <VSEditor("tblContact", "County", MaxLength:=50)>
    Public ReadOnly Property Debtor_County As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(County Value)"
            ' Returns Nothing when no debtor lookup is set, which the visibility rule below treats
            ' as empty.
            Return Me.Debtor_DebtorLK?.County
        End Get
    End Property

    ''' <summary>
    ''' The language key and its fallback text are both "County"; a user hook keyed by
    ''' "Debtor_County" can replace the result.
    ''' </summary>
    Public ReadOnly Property Debtor_County_Label As String
        Get
            Dim dsc As String = ""
            If Not UserGetLabelDsc("Debtor_County", dsc) Then
                dsc = XperiosLanguage.GetLanguageString("County", "County")
            End If
            Return dsc
        End Get
    End Property

    Public ReadOnly Property Debtor_County_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_County")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' For example, a county of "" in SingleRecord returns False, while the
                        ' same record in any other view mode returns True.
                        Case ViewModes.SingleRecord : Return If(Debtor_County = "", False, True)
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

#End Region

#Region "Debtor_PostCode"

    ''' <summary>
    ''' The attribute arguments give tblContact's PostCode column a MaxLength of 10, the shortest of
    ''' the contact text fields here.
    ''' </summary>
    <VSEditor("tblContact", "PostCode", MaxLength:=10)>
    Public ReadOnly Property Debtor_PostCode As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(PostCode Value)"
            ' The value is passed through as stored; no case or spacing normalisation happens in
            ' this getter.
            Return Me.Debtor_DebtorLK?.PostCode
        End Get
    End Property

    ''' <summary>
    ''' Uses the language key "PostCode", but its fallback text is "Post Code" with a space, so the
    ''' key and the displayed default differ.
    ''' </summary>
    Public ReadOnly Property Debtor_PostCode_Label As String
        Get
            Dim dsc As String = ""
            If Not UserGetLabelDsc("Debtor_PostCode", dsc) Then
                dsc = XperiosLanguage.GetLanguageString("PostCode", "Post Code")
            End If
            Return dsc
        End Get
    End Property

    Public ReadOnly Property Debtor_PostCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_PostCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' A Nothing postcode, for example when the debtor lookup is missing,
                        ' compares equal to "" and hides the field in SingleRecord.
                        Case ViewModes.SingleRecord : Return If(Debtor_PostCode = "", False, True)
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

#End Region

#Region "Debtor_Email"

    ''' <summary>
    ''' The attribute arguments name tblContact's Email column with MaxLength 100.
    ''' </summary>
    <VSEditor("tblContact", "Email", MaxLength:=100)>
    Public ReadOnly Property Debtor_Email As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Email Value)"
            Return Me.Debtor_DebtorLK?.Email
        End Get
    End Property

    ''' <summary>
    ''' The language key "Email" is also used by DiscountCodeID_Email_Label, so a translation change
    ''' alters both labels unless a user hook overrides one by its own field name.
    ''' </summary>
    Public ReadOnly Property Debtor_Email_Label As String
        Get
            Dim dsc As String = ""
            If Not UserGetLabelDsc("Debtor_Email", dsc) Then
                dsc = XperiosLanguage.GetLanguageString("Email", "Email")
            End If
            Return dsc
        End Get
    End Property

    Public ReadOnly Property Debtor_Email_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_Email")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' An empty email hides the field only in SingleRecord; list-style modes
                        ' keep the column visible even when it is empty.
                        Case ViewModes.SingleRecord : Return If(Debtor_Email = "", False, True)
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

#End Region

#Region "Debtor_FinanceEmail"

    ''' <summary>
    ''' The attribute arguments name tblContact's FinanceEmail column with MaxLength 100, a separate
    ''' column from Email.
    ''' </summary>
    <VSEditor("tblContact", "FinanceEmail", MaxLength:=100)>
    Public ReadOnly Property Debtor_FinanceEmail As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(FinanceEmail Value)"
            ' FinanceEmail is read independently of Email; nothing here falls back from one to the
            ' other when one is empty.
            Return Me.Debtor_DebtorLK?.FinanceEmail
        End Get
    End Property

    Public ReadOnly Property Debtor_FinanceEmail_Label As String
        Get
            Dim dsc As String = ""
            If Not UserGetLabelDsc("Debtor_FinanceEmail", dsc) Then
                ' The key "FinanceEmail" falls back to "Finance Email" with a space when the
                ' language table has no entry.
                dsc = XperiosLanguage.GetLanguageString("FinanceEmail", "Finance Email")
            End If
            Return dsc
        End Get
    End Property

    Public ReadOnly Property Debtor_FinanceEmail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_FinanceEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' Hidden in SingleRecord when the finance email is "" or Nothing,
                        ' regardless of whether Debtor_Email has a value.
                        Case ViewModes.SingleRecord : Return If(Debtor_FinanceEmail = "", False, True)
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

#End Region

#Region "Debtor_Mobile1"

    ''' <summary>
    ''' The attribute arguments name tblContact's Mobile1 column with MaxLength 20.
    ''' </summary>
    <VSEditor("tblContact", "Mobile1", MaxLength:=20)>
    Public ReadOnly Property Debtor_Mobile1 As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Mobile1 Value)"
            ' The number is returned as a raw string with no formatting, so the display shows
            ' exactly what the contact record holds.
            Return Me.Debtor_DebtorLK?.Mobile1
        End Get
    End Property

    Public ReadOnly Property Debtor_Mobile1_Label As String
        Get
            Dim dsc As String = ""
            If Not UserGetLabelDsc("Debtor_Mobile1", dsc) Then
                ' The key "Mobile1" falls back to "Mobile 1", which inserts a space before the
                ' digit.
                dsc = XperiosLanguage.GetLanguageString("Mobile1", "Mobile 1")
            End If
            Return dsc
        End Get
    End Property

    Public ReadOnly Property Debtor_Mobile1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_Mobile1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' In SingleRecord, an empty mobile number hides the field; otherwise the
                        ' hook result or the view mode decides.
                        Case ViewModes.SingleRecord : Return If(Debtor_Mobile1 = "", False, True)
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

#End Region

#Region "Debtor_LandLine1"

    ''' <summary>
    ''' The attribute arguments name tblContact's LandLine1 column with MaxLength 20, matching
    ''' Mobile1.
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
            If Not UserGetLabelDsc("Debtor_LandLine1", dsc) Then
                dsc = XperiosLanguage.GetLanguageString("LandLine1", "Land Line 1")
            End If
            Return dsc
        End Get
    End Property

    Public ReadOnly Property Debtor_LandLine1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_LandLine1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' Same empty-check rule as Mobile1; each phone field is hidden or shown on
                        ' its own value only.
                        Case ViewModes.SingleRecord : Return If(Debtor_LandLine1 = "", False, True)
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

#End Region

#Region "Debtor_ZendevioContactID"

    ''' <summary>
    ''' No MaxLength is given because the value is a Guid? rather than a string.
    ''' </summary>
    <VSEditor("tblContact", "ZendevioContactID")>
    Public ReadOnly Property Debtor_ZendevioContactID As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Returns Nothing when either the debtor lookup or its ZendevioContactID is absent,
            ' since ?. on a nullable member keeps the result nullable.
            Return Me.Debtor_DebtorLK?.ZendevioContactID
        End Get
    End Property

    Public ReadOnly Property Debtor_ZendevioContactID_Label As String
        Get
            Dim dsc As String = ""
            If Not UserGetLabelDsc("Debtor_ZendevioContactID", dsc) Then
                ' The key "ZendevioContactID" falls back to "Zendevio Contact ID".
                dsc = XperiosLanguage.GetLanguageString("ZendevioContactID", "Zendevio Contact ID")
            End If
            Return dsc
        End Get
    End Property

    Public ReadOnly Property Debtor_ZendevioContactID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_ZendevioContactID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' Uses Is Nothing rather than comparing with "", because a Guid? has no
                        ' empty-string form; only a missing value hides the field in SingleRecord.
                        Case ViewModes.SingleRecord : Return If(Debtor_ZendevioContactID Is Nothing, False, True)
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

#End Region

#Region "Debtor_BlockAllCommunication"

    ''' <summary>
    ''' A Boolean field carries no MaxLength in its attribute.
    ''' </summary>
    <VSEditor("tblContact", "BlockAllCommunication")>
    Public ReadOnly Property Debtor_BlockAllCommunication As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            ' If(x, False) turns a missing debtor lookup, which makes ?. return Nothing, into
            ' False, so the property always yields a plain Boolean.
            Return If(Me.Debtor_DebtorLK?.BlockAllCommunication, False)
        End Get
    End Property

    Public ReadOnly Property Debtor_BlockAllCommunication_Label As String
        Get
            Dim dsc As String = ""
            If Not UserGetLabelDsc("Debtor_BlockAllCommunication", dsc) Then
                dsc = XperiosLanguage.GetLanguageString("BlockAllCommunication", "Block All Communication")
            End If
            Return dsc
        End Get
    End Property

    ''' <summary>
    ''' Unlike the text fields, this flag is never hidden for being empty: a Boolean always has a
    ''' value, so no SingleRecord test is made.
    ''' </summary>
    Public ReadOnly Property Debtor_BlockAllCommunication_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_BlockAllCommunication")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' The inner Select has only Case Else, so under Notspecified every view
                        ' mode returns True.
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

#End Region

#Region "Debtor_Archive"


    ''' <summary>
    ''' Provides the label for Debtor_Archive from the language key "Archive", with the same text as
    ''' its fallback.
    ''' </summary>
    Public ReadOnly Property Debtor_Archive_Label As String
        Get
            Dim dsc As String = ""
            If Not UserGetLabelDsc("Debtor_Archive", dsc) Then
                dsc = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return dsc
        End Get
    End Property

    ''' <summary>
    ''' Visibility does not read any value; a user hook can hide it, and otherwise it is shown in
    ''' every view mode.
    ''' </summary>
    Public ReadOnly Property Debtor_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

#End Region

#Region "DiscountCodeID_DiscountCode"

    ''' <summary>
    ''' The attribute arguments name tblDiscountCode's DiscountCode column with MaxLength 50; these
    ''' fields read from the discount code lookup rather than the debtor.
    ''' </summary>
    <VSEditor("tblDiscountCode", "DiscountCode", MaxLength:=50)>
    Public ReadOnly Property DiscountCodeID_DiscountCode As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(DiscountCode Value)"
            ' Returns Nothing when DiscountCodeID_DiscountCodeLK is not set, which the visibility
            ' rule treats as empty.
            Return Me.DiscountCodeID_DiscountCodeLK?.DiscountCode
        End Get
    End Property

    ''' <summary>
    ''' The key "DiscountCode" falls back to "Discount Code".
    ''' </summary>
    Public ReadOnly Property DiscountCodeID_DiscountCode_Label As String
        Get
            Dim dsc As String = ""
            If Not UserGetLabelDsc("DiscountCodeID_DiscountCode", dsc) Then
                dsc = XperiosLanguage.GetLanguageString("DiscountCode", "Discount Code")
            End If
            Return dsc
        End Get
    End Property

    Public ReadOnly Property DiscountCodeID_DiscountCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DiscountCodeID_DiscountCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' In SingleRecord, a record with no discount code shows none of this
                        ' field, because Nothing equals "" in the comparison.
                        Case ViewModes.SingleRecord : Return If(DiscountCodeID_DiscountCode = "", False, True)
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

#End Region

#Region "DiscountCodeID_DiscountCodeDsc"

    ''' <summary>
    ''' The attribute arguments give the description column a MaxLength of 255, the longest of these
    ''' text fields.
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
            If Not UserGetLabelDsc("DiscountCodeID_DiscountCodeDsc", dsc) Then
                ' This uses its own translation key, DiscountCodeDsc, so it can be translated
                ' separately from the DiscountCode label.
                dsc = XperiosLanguage.GetLanguageString("DiscountCodeDsc", "Discount Code Description")
            End If
            Return dsc
        End Get
    End Property

    Public ReadOnly Property DiscountCodeID_DiscountCodeDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DiscountCodeID_DiscountCodeDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' The description is hidden independently of the code, so a code with an
                        ' empty description shows only the code in SingleRecord.
                        Case ViewModes.SingleRecord : Return If(DiscountCodeID_DiscountCodeDsc = "", False, True)
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

#End Region

#Region "DiscountCodeID_DiscountCodeType"

    ''' <summary>
    ''' MaxLength 1 reflects that the type is stored as a single-letter code, which
    ''' DiscountCodeID_DiscountCodeType_Formatted turns into words.
    ''' </summary>
    <VSEditor("tblDiscountCode", "DiscountCodeType", MaxLength:=1)>
    Public ReadOnly Property DiscountCodeID_DiscountCodeType As String
        Get
            ' The design-mode placeholder is "P", a real code rather than bracketed text, so the
            ' formatted property shows "Percentage" in design mode.
            If Bootstrapper.IsDesignMode Then Return "P"
            Return Me.DiscountCodeID_DiscountCodeLK?.DiscountCodeType
        End Get
    End Property

    ''' <summary>
    ''' Formatting order: a user hook keyed by "DiscountCodeID_DiscountCodeType" wins when it
    ''' reports True; otherwise the built-in code-to-word mapping below is used.
    ''' </summary>
    Public ReadOnly Property DiscountCodeID_DiscountCodeType_Formatted As String
        Get
            Dim fmt As String = ""
            If Not UserGetFormattedValue("DiscountCodeID_DiscountCodeType", fmt) Then
                'Default Formatting using dictionary
                If DiscountCodeID_DiscountCodeType Is Nothing Then Return ""
                Select Case DiscountCodeID_DiscountCodeType
                    ' For example, "P" maps to "Percentage" and "V" maps to "Value".
                    Case "P" : Return "Percentage"
                    Case "V" : Return "Value"
                    ' Any other code gives "", so an unrecognised type displays as blank rather
                    ' than as its raw letter.
                    Case Else
                        Return ""
                End Select
            End If
            ' Reached only when the hook reported True, so the hook's fmt is returned as-is.
            Return fmt
        End Get
    End Property

    Public ReadOnly Property DiscountCodeID_DiscountCodeType_Label As String
        Get
            Dim dsc As String = ""
            If Not UserGetLabelDsc("DiscountCodeID_DiscountCodeType", dsc) Then
                dsc = XperiosLanguage.GetLanguageString("DiscountCodeType", "Discount Code Type")
            End If
            Return dsc
        End Get
    End Property

    Public ReadOnly Property DiscountCodeID_DiscountCodeType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DiscountCodeID_DiscountCodeType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' The test uses the raw code, not the formatted text, so an unrecognised
                        ' code that formats as "" still counts as non-empty and stays visible.
                        Case ViewModes.SingleRecord : Return If(DiscountCodeID_DiscountCodeType = "", False, True)
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' A per-option flag keyed by "DiscountCodeID_DiscountCodeType_Percentage"; it checks neither
    ''' ViewMode nor the current type, so under Notspecified it is always True.
    ''' </summary>
    Public ReadOnly Property DiscountCodeID_DiscountCodeType_Percentage_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DiscountCodeID_DiscountCodeType_Percentage")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Same as the Percentage flag but keyed by "DiscountCodeID_DiscountCodeType_Value"; each
    ''' option can be hidden on its own through the hook.
    ''' </summary>
    Public ReadOnly Property DiscountCodeID_DiscountCodeType_Value_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DiscountCodeID_DiscountCodeType_Value")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

#End Region

#Region "DiscountCodeID_DiscountCodeValue"

    ''' <summary>
    ''' A Single value, so no MaxLength is given and the SingleRecord test below compares with 0
    ''' rather than "".
    ''' </summary>
    <VSEditor("tblDiscountCode", "DiscountCodeValue")>
    Public ReadOnly Property DiscountCodeID_DiscountCodeValue As Single
        Get
            ' Design mode returns 1, a non-zero value, so the SingleRecord visibility test shows
            ' the field.
            If Bootstrapper.IsDesignMode Then Return 1
            Return Me.DiscountCodeID_DiscountCodeLK?.DiscountCodeValue
        End Get
    End Property

    ''' <summary>
    ''' A user hook can supply the text; otherwise the value is interpolated with no format
    ''' settings.
    ''' </summary>
    Public ReadOnly Property DiscountCodeID_DiscountCodeValue_Formatted As String
        Get
            Dim fmt As String = ""
            If Not UserGetFormattedValue("DiscountCodeID_DiscountCodeValue", fmt) Then
                'Default Formatting - No Format Settings
                Return $"{DiscountCodeID_DiscountCodeValue}"
            End If
            Return fmt
        End Get
    End Property

    Public ReadOnly Property DiscountCodeID_DiscountCodeValue_Label As String
        Get
            Dim dsc As String = ""
            If Not UserGetLabelDsc("DiscountCodeID_DiscountCodeValue", dsc) Then
                dsc = XperiosLanguage.GetLanguageString("DiscountCodeValue", "Discount Code Value")
            End If
            Return dsc
        End Get
    End Property

    Public ReadOnly Property DiscountCodeID_DiscountCodeValue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DiscountCodeID_DiscountCodeValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' A value of exactly 0 hides the field in SingleRecord, so a zero discount
                        ' looks the same as no value at all.
                        Case ViewModes.SingleRecord : Return If(DiscountCodeID_DiscountCodeValue = 0, False, True)
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

#End Region

#Region "DiscountCodeID_NoOfUses"

    ''' <summary>
    ''' An Integer count read from tblDiscountCode's NoOfUses column.
    ''' </summary>
    <VSEditor("tblDiscountCode", "NoOfUses")>
    Public ReadOnly Property DiscountCodeID_NoOfUses As Integer
        Get
            ' Returns 1 in design mode, so the field is shown by the zero test below.
            If Bootstrapper.IsDesignMode Then Return 1
            Return Me.DiscountCodeID_DiscountCodeLK?.NoOfUses
        End Get
    End Property

    Public ReadOnly Property DiscountCodeID_NoOfUses_Label As String
        Get
            Dim dsc As String = ""
            If Not UserGetLabelDsc("DiscountCodeID_NoOfUses", dsc) Then
                ' The key "NoOfUses" falls back to "No Of Uses".
                dsc = XperiosLanguage.GetLanguageString("NoOfUses", "No Of Uses")
            End If
            Return dsc
        End Get
    End Property

    Public ReadOnly Property DiscountCodeID_NoOfUses_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DiscountCodeID_NoOfUses")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' In SingleRecord, a count of 0 hides the field and any other number,
                        ' including negatives, shows it.
                        Case ViewModes.SingleRecord : Return If(DiscountCodeID_NoOfUses = 0, False, True)
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

#End Region

#Region "DiscountCodeID_NoUsed"

    ''' <summary>
    ''' An Integer count read from tblDiscountCode's NoUsed column, next to NoOfUses.
    ''' </summary>
    <VSEditor("tblDiscountCode", "NoUsed")>
    Public ReadOnly Property DiscountCodeID_NoUsed As Integer
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            Return Me.DiscountCodeID_DiscountCodeLK?.NoUsed
        End Get
    End Property

    Public ReadOnly Property DiscountCodeID_NoUsed_Label As String
        Get
            Dim dsc As String = ""
            If Not UserGetLabelDsc("DiscountCodeID_NoUsed", dsc) Then
                ' The key "NoUsed" falls back to "No Used".
                dsc = XperiosLanguage.GetLanguageString("NoUsed", "No Used")
            End If
            Return dsc
        End Get
    End Property

    Public ReadOnly Property DiscountCodeID_NoUsed_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DiscountCodeID_NoUsed")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' Hidden in SingleRecord when NoUsed is 0, so a code that has not been
                        ' used yet shows no usage count.
                        Case ViewModes.SingleRecord : Return If(DiscountCodeID_NoUsed = 0, False, True)
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

#End Region

#Region "DiscountCodeID_Email"

    ''' <summary>
    ''' The attribute arguments name the discount code's own Email column, with MaxLength 100; it is
    ''' separate from Debtor_Email.
    ''' </summary>
    <VSEditor("tblDiscountCode", "Email", MaxLength:=100)>
    Public ReadOnly Property DiscountCodeID_Email As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Email Value)"
            ' Reads from the discount code lookup, so a debtor email is never substituted when
            ' this one is empty.
            Return Me.DiscountCodeID_DiscountCodeLK?.Email
        End Get
    End Property

    Public ReadOnly Property DiscountCodeID_Email_Label As String
        Get
            Dim dsc As String = ""
            If Not UserGetLabelDsc("DiscountCodeID_Email", dsc) Then
                ' Shares the "Email" language key with Debtor_Email_Label; to label the two
                ' differently, use a user hook keyed by "DiscountCodeID_Email".
                dsc = XperiosLanguage.GetLanguageString("Email", "Email")
            End If
            Return dsc
        End Get
    End Property

    Public ReadOnly Property DiscountCodeID_Email_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DiscountCodeID_Email")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' An empty or Nothing discount-code email hides the field in SingleRecord
                        ' only.
                        Case ViewModes.SingleRecord : Return If(DiscountCodeID_Email = "", False, True)
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

#End Region

#Region "DiscountCodeID_ServiceType"

    ''' <summary>
    ''' A nullable Guid read from tblDiscountCode's ServiceType column; no text form of the service
    ''' type is produced here.
    ''' </summary>
    <VSEditor("tblDiscountCode", "ServiceType")>
    Public ReadOnly Property DiscountCodeID_ServiceType As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Nothing when the lookup or its ServiceType is absent, and Is Nothing in the
            ' visibility getter treats that as empty.
            Return Me.DiscountCodeID_DiscountCodeLK?.ServiceType
        End Get
    End Property


    Public ReadOnly Property DiscountCodeID_ServiceType_Label As String
        Get
            Dim dsc As String = ""
            If Not UserGetLabelDsc("DiscountCodeID_ServiceType", dsc) Then
                ' The key "ServiceType" falls back to "Service Type".
                dsc = XperiosLanguage.GetLanguageString("ServiceType", "Service Type")
            End If
            Return dsc
        End Get
    End Property

    Public ReadOnly Property DiscountCodeID_ServiceType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DiscountCodeID_ServiceType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' In SingleRecord, the field is shown whenever a Guid is present, whatever
                        ' its value, and hidden only when the value is Nothing.
                        Case ViewModes.SingleRecord : Return If(DiscountCodeID_ServiceType Is Nothing, False, True)
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

#End Region

#Region "DiscountCodeID_ActivitySection"

    ''' <summary>
    ''' A nullable Guid read from tblDiscountCode's ActivitySection column, handled in the same way
    ''' as ServiceType.
    ''' </summary>
    <VSEditor("tblDiscountCode", "ActivitySection")>
    Public ReadOnly Property DiscountCodeID_ActivitySection As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Returns Nothing when the discount code lookup is not set or has no section.
            Return Me.DiscountCodeID_DiscountCodeLK?.ActivitySection
        End Get
    End Property

    Public ReadOnly Property DiscountCodeID_ActivitySection_Label As String
        Get
            Dim dsc As String = ""
            If Not UserGetLabelDsc("DiscountCodeID_ActivitySection", dsc) Then
                ' The key "ActivitySection" falls back to "Activity Section".
                dsc = XperiosLanguage.GetLanguageString("ActivitySection", "Activity Section")
            End If
            Return dsc
        End Get
    End Property

    Public ReadOnly Property DiscountCodeID_ActivitySection_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DiscountCodeID_ActivitySection")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' Uses the same Is Nothing test as ServiceType; in other view modes the
                        ' field is shown even without a value.
                        Case ViewModes.SingleRecord : Return If(DiscountCodeID_ActivitySection Is Nothing, False, True)
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

#End Region


End Class
