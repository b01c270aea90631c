' Exposes fields of two linked records, an activity rate and a debtor, as read-only properties on
' the tuition invite view model, each with companions for display text, caption and visibility.
' Each value getter reads its linked record through HireActivityRate_ActivityRateLK or
' Debtor_DebtorLK. When no record is linked it falls back to Nothing, which numeric types turn
' into 0. The _Formatted and _Visible companions call the value getter again, so each read repeats
' the lookup, and no results are cached in these members. Every companion first offers the
' decision to a user-code hook (UserGetFormattedValue, UserGetLabelDsc, UserCodeCheckVisibility)
' and uses its built-in default only when the hook declines. The only other state consulted is
' IsDesignMode and ViewMode.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class TuitionInviteViewModel
    Inherits ListModifyItemBaseViewModel

#Region "LK_ActivityRateLK"
#Region "DerivedFields"
#Region "Pair 1 DiscountIfPupilInCentreTuition:HireActivityRate"
    ''' <summary>
    ''' Decides visibility in three steps, the same as most fields here. A Hide or Show answer from
    ''' user code wins outright. With Notspecified, List mode hides the field when its value is 0
    ''' and any other ViewMode shows it. Any other enum value hides it. For example, a zero discount
    ''' gives False in List mode but True in any other mode.
    ''' </summary>
    Public ReadOnly Property HireActivityRate_DiscountIfPupilInCentreTuition_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireActivityRate_DiscountIfPupilInCentreTuition")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    ' Only the list view looks at the value. Every other ViewMode shows the field
                    ' whatever it holds.
                    If ViewMode = ViewModeEnum.List Then
                        If Me.HireActivityRate_DiscountIfPupilInCentreTuition = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                ' Reached only for a CheckVisibilityEnum value other than the three handled above,
                ' and the field is then hidden.
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region
#Region "Pair 2 DiscountIfPupilInDirectSchoolTuition:HireActivityRate"
    ''' <summary>
    ''' Reads the direct-school discount from the rate record returned by
    ''' HireActivityRate_ActivityRateLK. The property has no setter, so it only ever reflects that
    ''' linked record.
    ''' </summary>
    <VSEditor("tblActivityRate", "DiscountIfPupilInDirectSchoolTuition")>
    Public ReadOnly Property HireActivityRate_DiscountIfPupilInDirectSchoolTuition As Single
        Get
            ' Design mode returns the constant 1 before the lookup is touched. The _Formatted
            ' companion then renders it as 100.00% (spacing per culture), and the List-mode
            ' visibility test sees a nonzero value.
            If IsDesignMode Then Return 1
            Dim fkLU = HireActivityRate_ActivityRateLK
            If fkLU Is Nothing Then 'there is no -ve form fkLU.ID.HasValue=false
                ' Nothing returned from a Single property converts to 0. A missing rate record
                ' therefore reads as a zero discount, and the _Formatted and _Visible companions
                ' cannot tell it from a stored 0.
                Return Nothing
            End If
            Return fkLU.DiscountIfPupilInDirectSchoolTuition
        End Get
    End Property
    ''' <summary>
    ''' If UserGetFormattedValue returns True, strOut is returned as that call left it, starting
    ''' from an empty string. Only on False is the P2 default applied. P2 multiplies by 100 and
    ''' keeps two decimals, so a stored 0.125 becomes 12.50%, with separators and spacing from the
    ''' current culture because no format provider is passed.
    ''' </summary>
    Public ReadOnly Property HireActivityRate_DiscountIfPupilInDirectSchoolTuition_Formatted As String
        Get
            Dim strOut As String = ""
            If Not UserGetFormattedValue("HireActivityRate_DiscountIfPupilInDirectSchoolTuition", strOut) Then
                strOut = String.Format("{0:P2}", Me.HireActivityRate_DiscountIfPupilInDirectSchoolTuition)
            End If
            Return strOut
        End Get
    End Property
    ''' <summary>
    ''' The caption comes from UserGetLabelDsc when it returns True. Otherwise
    ''' XperiosLanguage.GetLanguageString is called with the bare column name as key and the spaced
    ''' English text as second argument. The key is the column name, not the prefixed property name,
    ''' so any label passing the same key gets the same lookup.
    ''' </summary>
    Public ReadOnly Property HireActivityRate_DiscountIfPupilInDirectSchoolTuition_Label As String
        Get
            Dim strOut As String = ""
            If Not UserGetLabelDsc("HireActivityRate_DiscountIfPupilInDirectSchoolTuition", strOut) Then
                strOut = XperiosLanguage.GetLanguageString("DiscountIfPupilInDirectSchoolTuition", "Discount If Pupil In Direct School Tuition")
            End If
            Return strOut
        End Get
    End Property
    ''' <summary>
    ''' The hook comes first. After that, in List mode a zero discount hides the field, including
    ''' the 0 produced when no rate record is linked.
    ''' </summary>
    Public ReadOnly Property HireActivityRate_DiscountIfPupilInDirectSchoolTuition_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireActivityRate_DiscountIfPupilInDirectSchoolTuition")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.List Then
                        If Me.HireActivityRate_DiscountIfPupilInDirectSchoolTuition = 0 Then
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

#End Region
#Region "Pair 3 DiscountIfPupilInIndirectSchoolTuition:HireActivityRate"
    ''' <summary>
    ''' Same pattern as the direct-school discount, reading the indirect-school column of the same
    ''' linked rate record.
    ''' </summary>
    <VSEditor("tblActivityRate", "DiscountIfPupilInIndirectSchoolTuition")>
    Public ReadOnly Property HireActivityRate_DiscountIfPupilInIndirectSchoolTuition As Single
        Get
            If IsDesignMode Then Return 1
            Dim fkLU = HireActivityRate_ActivityRateLK
            If fkLU Is Nothing Then 'there is no -ve form fkLU.ID.HasValue=false
                ' Converts to 0 as a Single, so the companions below see a zero discount when no
                ' rate is linked.
                Return Nothing
            End If
            Return fkLU.DiscountIfPupilInIndirectSchoolTuition
        End Get
    End Property
    ''' <summary>
    ''' A missing rate still formats, producing 0.00% rather than an empty string, because the
    ''' getter yields 0 instead of a null.
    ''' </summary>
    Public ReadOnly Property HireActivityRate_DiscountIfPupilInIndirectSchoolTuition_Formatted As String
        Get
            Dim strOut As String = ""
            If Not UserGetFormattedValue("HireActivityRate_DiscountIfPupilInIndirectSchoolTuition", strOut) Then
                strOut = String.Format("{0:P2}", Me.HireActivityRate_DiscountIfPupilInIndirectSchoolTuition)
            End If
            Return strOut
        End Get
    End Property
    ''' <summary>
    ''' Falls back to the language key DiscountIfPupilInIndirectSchoolTuition when the label hook
    ''' declines.
    ''' </summary>
    Public ReadOnly Property HireActivityRate_DiscountIfPupilInIndirectSchoolTuition_Label As String
        Get
            Dim strOut As String = ""
            If Not UserGetLabelDsc("HireActivityRate_DiscountIfPupilInIndirectSchoolTuition", strOut) Then
                strOut = XperiosLanguage.GetLanguageString("DiscountIfPupilInIndirectSchoolTuition", "Discount If Pupil In Indirect School Tuition")
            End If
            Return strOut
        End Get
    End Property
    ''' <summary>
    ''' A zero indirect-school discount is hidden only in List mode with no user-code decision. Show
    ''' or Hide from the hook overrides the value test.
    ''' </summary>
    Public ReadOnly Property HireActivityRate_DiscountIfPupilInIndirectSchoolTuition_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireActivityRate_DiscountIfPupilInIndirectSchoolTuition")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.List Then
                        If Me.HireActivityRate_DiscountIfPupilInIndirectSchoolTuition = 0 Then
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

#End Region
#Region "Pair 4 DiscountIfPupilInGroup:HireActivityRate"
    ''' <summary>
    ''' Group discount from the linked rate record. It follows the same design-mode, null and
    ''' conversion rules as the other discount columns.
    ''' </summary>
    <VSEditor("tblActivityRate", "DiscountIfPupilInGroup")>
    Public ReadOnly Property HireActivityRate_DiscountIfPupilInGroup As Single
        Get
            If IsDesignMode Then Return 1
            Dim fkLU = HireActivityRate_ActivityRateLK
            If fkLU Is Nothing Then 'there is no -ve form fkLU.ID.HasValue=false
                Return Nothing
            End If
            Return fkLU.DiscountIfPupilInGroup
        End Get
    End Property
    ''' <summary>
    ''' Uses the same P2 default as the other discounts, so 0.05 shows as 5.00% and an unlinked rate
    ''' shows as 0.00%.
    ''' </summary>
    Public ReadOnly Property HireActivityRate_DiscountIfPupilInGroup_Formatted As String
        Get
            Dim strOut As String = ""
            If Not UserGetFormattedValue("HireActivityRate_DiscountIfPupilInGroup", strOut) Then
                strOut = String.Format("{0:P2}", Me.HireActivityRate_DiscountIfPupilInGroup)
            End If
            Return strOut
        End Get
    End Property
    ''' <summary>
    ''' The language key is the bare column name DiscountIfPupilInGroup.
    ''' </summary>
    Public ReadOnly Property HireActivityRate_DiscountIfPupilInGroup_Label As String
        Get
            Dim strOut As String = ""
            If Not UserGetLabelDsc("HireActivityRate_DiscountIfPupilInGroup", strOut) Then
                strOut = XperiosLanguage.GetLanguageString("DiscountIfPupilInGroup", "Discount If Pupil In Group")
            End If
            Return strOut
        End Get
    End Property
    ''' <summary>
    ''' In List mode the group discount hides at exactly 0. Any nonzero value, negative included,
    ''' shows it.
    ''' </summary>
    Public ReadOnly Property HireActivityRate_DiscountIfPupilInGroup_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireActivityRate_DiscountIfPupilInGroup")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.List Then
                        If Me.HireActivityRate_DiscountIfPupilInGroup = 0 Then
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

#End Region
#Region "Pair 5 BillingMethod:HireActivityRate"
    ''' <summary>
    ''' Single-character billing code from the linked rate record. Design mode returns D, which the
    ''' _Formatted companion maps to Diary.
    ''' </summary>
    <VSEditor("tblActivityRate", "BillingMethod", maxLength:=1)>
    Public ReadOnly Property HireActivityRate_BillingMethod As String
        Get
            If IsDesignMode Then Return "D"
            Dim fkLU = HireActivityRate_ActivityRateLK
            If fkLU Is Nothing Then 'there is no -ve form fkLU.ID.HasValue=false
                ' Unlike the numeric pairs, a missing rate record yields a real Nothing string
                ' here, not a converted default.
                Return Nothing
            End If
            Return fkLU.BillingMethod
        End Get
    End Property
    ''' <summary>
    ''' Codes map to fixed English words without calling XperiosLanguage. Nothing, an empty string
    ''' (VB compares it equal to Nothing) and any unrecognised code all give an empty string. Each
    ''' Case returns directly, so strOut is only returned when the user hook returns True.
    ''' </summary>
    Public ReadOnly Property HireActivityRate_BillingMethod_Formatted As String
        Get
            Dim strOut As String = ""
            If Not UserGetFormattedValue("HireActivityRate_BillingMethod", strOut) Then
                Select Case Me.HireActivityRate_BillingMethod
                    Case Nothing
                        Return ""
                    Case "D"
                        Return "Diary"
                    Case "S"
                        Return "Schedule"
                    Case Else
                        Return ""
                End Select
            End If
            Return strOut
        End Get
    End Property
    Public ReadOnly Property HireActivityRate_BillingMethod_Label As String
        Get
            Dim strOut As String = ""
            If Not UserGetLabelDsc("HireActivityRate_BillingMethod", strOut) Then
                ' Falls back to the language key BillingMethod when UserGetLabelDsc returns False.
                strOut = XperiosLanguage.GetLanguageString("BillingMethod", "Billing Method")
            End If
            Return strOut
        End Get
    End Property
    Public ReadOnly Property HireActivityRate_BillingMethod_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireActivityRate_BillingMethod")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.List Then
                        ' The = "" test is also True for a Nothing string, because VB compares
                        ' Nothing as empty. In List mode both an unlinked rate and a blank code
                        ' hide the field.
                        If Me.HireActivityRate_BillingMethod = "" Then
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
    ''' Visibility for the Diary option of BillingMethod, keyed
    ''' HireActivityRate_BillingMethod_Diary. It ignores ViewMode and the current value, so
    ''' Notspecified shows the option.
    ''' </summary>
    Public ReadOnly Property HireActivityRate_BillingMethod_Diary_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireActivityRate_BillingMethod_Diary")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Works like the Diary option. The key suffix is the display word Schedule, not the stored
    ''' code S.
    ''' </summary>
    Public ReadOnly Property HireActivityRate_BillingMethod_Schedule_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireActivityRate_BillingMethod_Schedule")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region
#Region "Pair 6 Archive:HireActivityRate"
    ''' <summary>
    ''' Caption for the rate record's Archive column. User code may supply it, otherwise the
    ''' language lookup uses the plain key Archive.
    ''' </summary>
    Public ReadOnly Property HireActivityRate_Archive_Label As String
        Get
            Dim strOut As String = ""
            If Not UserGetLabelDsc("HireActivityRate_Archive", strOut) Then
                strOut = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return strOut
        End Get
    End Property
    ''' <summary>
    ''' With Notspecified both ViewMode branches return True, so the field shows in every mode
    ''' unless user code hides it. There is no empty-value test here as there is for the other
    ''' fields.
    ''' </summary>
    Public ReadOnly Property HireActivityRate_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireActivityRate_Archive")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select ViewMode
                        Case ViewModeEnum.List
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region
#End Region
#End Region
#Region "LK_DebtorLK"
#Region "DerivedFields"
#Region "Pair 7 AccountNo:Debtor"
    ''' <summary>
    ''' From here on, values come from the debtor record returned by Debtor_DebtorLK. Account number
    ''' is Nothing when no debtor is linked, and design mode returns the field name in parentheses.
    ''' </summary>
    <VSEditor("tblDebtor", "AccountNo", maxLength:=30)>
    Public ReadOnly Property Debtor_AccountNo As String
        Get
            If IsDesignMode Then Return "(AccountNo Value)"
            Dim fkLU = Debtor_DebtorLK
            If fkLU Is Nothing Then 'there is no -ve form fkLU.ID.HasValue=false
                Return Nothing
            End If
            Return fkLU.AccountNo
        End Get
    End Property
    Public ReadOnly Property Debtor_AccountNo_Label As String
        Get
            Dim strOut As String = ""
            If Not UserGetLabelDsc("Debtor_AccountNo", strOut) Then
                ' Language key AccountNo, with the spaced English text as fallback argument.
                strOut = XperiosLanguage.GetLanguageString("AccountNo", "Account No")
            End If
            Return strOut
        End Get
    End Property
    Public ReadOnly Property Debtor_AccountNo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_AccountNo")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.List Then
                        ' Hides in List mode when the account number is Nothing or empty, since
                        ' both compare equal to "".
                        If Me.Debtor_AccountNo = "" Then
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

#End Region
#Region "Pair 8 DebtorStatus:Debtor"
    ''' <summary>
    ''' Single-character debtor status. Design mode returns C, so the _Formatted companion shows
    ''' Closed.
    ''' </summary>
    <VSEditor("tblDebtor", "DebtorStatus", maxLength:=1)>
    Public ReadOnly Property Debtor_DebtorStatus As String
        Get
            If IsDesignMode Then Return "C"
            Dim fkLU = Debtor_DebtorLK
            If fkLU Is Nothing Then 'there is no -ve form fkLU.ID.HasValue=false
                Return Nothing
            End If
            Return fkLU.DebtorStatus
        End Get
    End Property
    ''' <summary>
    ''' Maps C, H and N to Closed, Held and Normal. Any other code, for example X, gives an empty
    ''' string, the same as an unlinked debtor. As with BillingMethod, strOut is used only when the
    ''' user hook returns True.
    ''' </summary>
    Public ReadOnly Property Debtor_DebtorStatus_Formatted As String
        Get
            Dim strOut As String = ""
            If Not UserGetFormattedValue("Debtor_DebtorStatus", strOut) Then
                Select Case Me.Debtor_DebtorStatus
                    Case Nothing
                        Return ""
                    Case "C"
                        Return "Closed"
                    Case "H"
                        Return "Held"
                    Case "N"
                        Return "Normal"
                    Case Else
                        Return ""
                End Select
            End If
            Return strOut
        End Get
    End Property
    Public ReadOnly Property Debtor_DebtorStatus_Label As String
        Get
            Dim strOut As String = ""
            If Not UserGetLabelDsc("Debtor_DebtorStatus", strOut) Then
                strOut = XperiosLanguage.GetLanguageString("DebtorStatus", "Debtor Status")
            End If
            Return strOut
        End Get
    End Property
    ''' <summary>
    ''' A blank or missing status hides the field in List mode. Other modes show it unless user code
    ''' says otherwise.
    ''' </summary>
    Public ReadOnly Property Debtor_DebtorStatus_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_DebtorStatus")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.List Then
                        If Me.Debtor_DebtorStatus = "" Then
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
    ''' Per-option visibility for Closed, keyed Debtor_DebtorStatus_Closed. It follows the same
    ''' hook-only rule as the billing-method options.
    ''' </summary>
    Public ReadOnly Property Debtor_DebtorStatus_Closed_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_DebtorStatus_Closed")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The Held option checks its own key, so user code can hide Held while showing Closed and
    ''' Normal.
    ''' </summary>
    Public ReadOnly Property Debtor_DebtorStatus_Held_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_DebtorStatus_Held")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The Normal option defaults to shown when user code gives no decision.
    ''' </summary>
    Public ReadOnly Property Debtor_DebtorStatus_Normal_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_DebtorStatus_Normal")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region
#Region "Pair 9 DebtAllowanceDate:Debtor"
    ''' <summary>
    ''' Nullable date, so both an unlinked debtor and a debtor with no allowance date read as no
    ''' value.
    ''' </summary>
    <VSEditor("tblDebtor", "DebtAllowanceDate")>
    Public ReadOnly Property Debtor_DebtAllowanceDate As Date?
        Get
            ' CDate parses this literal using the current culture's date rules.
            If IsDesignMode Then Return CDate("01-Jan-2000")
            Dim fkLU = Debtor_DebtorLK
            If fkLU Is Nothing Then 'there is no -ve form fkLU.ID.HasValue=false
                Return Nothing
            End If
            Return fkLU.DebtAllowanceDate
        End Get
    End Property
    ''' <summary>
    ''' With no date, strOut stays an empty string. Otherwise the dd-MMM-yy pattern gives a
    ''' two-digit day, the month name abbreviated by CurrentUICulture and a two-digit year. The
    ''' percent and currency defaults elsewhere use String.Format's default provider, the current
    ''' culture, so month names may follow a different culture than numbers.
    ''' </summary>
    Public ReadOnly Property Debtor_DebtAllowanceDate_Formatted As String
        Get
            Dim strOut As String = ""
            If Not UserGetFormattedValue("Debtor_DebtAllowanceDate", strOut) Then
                If Debtor_DebtAllowanceDate.HasValue Then
                    strOut = String.Format(System.Globalization.CultureInfo.CurrentUICulture, "{0:dd-MMM-yy}", Debtor_DebtAllowanceDate)
                End If
            End If
            Return strOut
        End Get
    End Property
    Public ReadOnly Property Debtor_DebtAllowanceDate_Label As String
        Get
            Dim strOut As String = ""
            If Not UserGetLabelDsc("Debtor_DebtAllowanceDate", strOut) Then
                strOut = XperiosLanguage.GetLanguageString("DebtAllowanceDate", "Debt Allowance Date")
            End If
            Return strOut
        End Get
    End Property
    Public ReadOnly Property Debtor_DebtAllowanceDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_DebtAllowanceDate")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.List Then
                        ' Is Nothing on a Date? tests for no value, so in List mode an absent date
                        ' hides the field.
                        If Me.Debtor_DebtAllowanceDate Is Nothing Then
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

#End Region
#Region "Pair 10 DebtAllowanceNotes:Debtor"
    ''' <summary>
    ''' Free-text notes from the linked debtor, returned as stored, or Nothing when no debtor is
    ''' linked.
    ''' </summary>
    <VSEditor("tblDebtor", "DebtAllowanceNotes", maxLength:=4000)>
    Public ReadOnly Property Debtor_DebtAllowanceNotes As String
        Get
            If IsDesignMode Then Return "(DebtAllowanceNotes Value)"
            Dim fkLU = Debtor_DebtorLK
            If fkLU Is Nothing Then 'there is no -ve form fkLU.ID.HasValue=false
                Return Nothing
            End If
            Return fkLU.DebtAllowanceNotes
        End Get
    End Property
    Public ReadOnly Property Debtor_DebtAllowanceNotes_Label As String
        Get
            Dim strOut As String = ""
            If Not UserGetLabelDsc("Debtor_DebtAllowanceNotes", strOut) Then
                strOut = XperiosLanguage.GetLanguageString("DebtAllowanceNotes", "Debt Allowance Notes")
            End If
            Return strOut
        End Get
    End Property
    Public ReadOnly Property Debtor_DebtAllowanceNotes_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_DebtAllowanceNotes")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.List Then
                        ' Empty or Nothing notes hide the field in List mode, because VB string
                        ' equality treats the two alike.
                        If Me.Debtor_DebtAllowanceNotes = "" Then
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

#End Region
#Region "Pair 11 InstallmentOption:Debtor"
    ''' <summary>
    ''' Single-character installment option. Design mode returns A, which the _Formatted companion
    ''' maps to On Application Or Offer.
    ''' </summary>
    <VSEditor("tblDebtor", "InstallmentOption", maxLength:=1)>
    Public ReadOnly Property Debtor_InstallmentOption As String
        Get
            If IsDesignMode Then Return "A"
            Dim fkLU = Debtor_DebtorLK
            If fkLU Is Nothing Then 'there is no -ve form fkLU.ID.HasValue=false
                Return Nothing
            End If
            Return fkLU.InstallmentOption
        End Get
    End Property
    Public ReadOnly Property Debtor_InstallmentOption_Formatted As String
        Get
            Dim strOut As String = ""
            If Not UserGetFormattedValue("Debtor_InstallmentOption", strOut) Then
                Select Case Me.Debtor_InstallmentOption
                    Case Nothing
                        Return ""
                    Case "A"
                        Return "On Application Or Offer"
                    Case "I"
                        Return "On Invoice"
                    Case Else
                        Return ""
                End Select
            End If
            Return strOut
        End Get
    End Property
    Public ReadOnly Property Debtor_InstallmentOption_Label As String
        Get
            Dim strOut As String = ""
            If Not UserGetLabelDsc("Debtor_InstallmentOption", strOut) Then
                strOut = XperiosLanguage.GetLanguageString("InstallmentOption", "Installment Option")
            End If
            Return strOut
        End Get
    End Property
    ''' <summary>
    ''' List-mode hiding uses the raw code, not the formatted text. An unrecognised code such as Z
    ''' is still shown even though it formats as an empty string.
    ''' </summary>
    Public ReadOnly Property Debtor_InstallmentOption_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_InstallmentOption")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.List Then
                        If Me.Debtor_InstallmentOption = "" Then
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
    ''' Visibility for the On Application Or Offer option. The key suffix joins the words of its
    ''' display text.
    ''' </summary>
    Public ReadOnly Property Debtor_InstallmentOption_OnApplicationOrOffer_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_InstallmentOption_OnApplicationOrOffer")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Visibility for the On Invoice option, keyed Debtor_InstallmentOption_OnInvoice and
    ''' controlled only by the hook.
    ''' </summary>
    Public ReadOnly Property Debtor_InstallmentOption_OnInvoice_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_InstallmentOption_OnInvoice")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region
#Region "Pair 12 DDSortCode:Debtor"
    ''' <summary>
    ''' Sort code text from the linked debtor. It has no formatted companion, so any display uses
    ''' the string as stored.
    ''' </summary>
    <VSEditor("tblDebtor", "DDSortCode", maxLength:=8)>
    Public ReadOnly Property Debtor_DDSortCode As String
        Get
            If IsDesignMode Then Return "(DDSortCode Value)"
            Dim fkLU = Debtor_DebtorLK
            If fkLU Is Nothing Then 'there is no -ve form fkLU.ID.HasValue=false
                Return Nothing
            End If
            Return fkLU.DDSortCode
        End Get
    End Property
    Public ReadOnly Property Debtor_DDSortCode_Label As String
        Get
            Dim strOut As String = ""
            If Not UserGetLabelDsc("Debtor_DDSortCode", strOut) Then
                strOut = XperiosLanguage.GetLanguageString("DDSortCode", "DDSort Code")
            End If
            Return strOut
        End Get
    End Property
    ''' <summary>
    ''' Hidden in List mode when the sort code is Nothing or empty. Shown in other modes unless the
    ''' hook hides it.
    ''' </summary>
    Public ReadOnly Property Debtor_DDSortCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_DDSortCode")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.List Then
                        If Me.Debtor_DDSortCode = "" Then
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

#End Region
#Region "Pair 13 DDAccountNo:Debtor"
    ''' <summary>
    ''' Account number text from the linked debtor. It follows the same null and design-mode rules
    ''' as the other debtor strings.
    ''' </summary>
    <VSEditor("tblDebtor", "DDAccountNo", maxLength:=8)>
    Public ReadOnly Property Debtor_DDAccountNo As String
        Get
            If IsDesignMode Then Return "(DDAccountNo Value)"
            Dim fkLU = Debtor_DebtorLK
            If fkLU Is Nothing Then 'there is no -ve form fkLU.ID.HasValue=false
                Return Nothing
            End If
            Return fkLU.DDAccountNo
        End Get
    End Property
    Public ReadOnly Property Debtor_DDAccountNo_Label As String
        Get
            Dim strOut As String = ""
            If Not UserGetLabelDsc("Debtor_DDAccountNo", strOut) Then
                strOut = XperiosLanguage.GetLanguageString("DDAccountNo", "DDAccount No")
            End If
            Return strOut
        End Get
    End Property
    ''' <summary>
    ''' Hidden in List mode when the account number is Nothing or empty, otherwise shown unless user
    ''' code decides.
    ''' </summary>
    Public ReadOnly Property Debtor_DDAccountNo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_DDAccountNo")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.List Then
                        If Me.Debtor_DDAccountNo = "" Then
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

#End Region
#Region "Pair 14 DDAccountName:Debtor"
    ''' <summary>
    ''' Account name text from the linked debtor, or Nothing when no debtor is linked.
    ''' </summary>
    <VSEditor("tblDebtor", "DDAccountName", maxLength:=60)>
    Public ReadOnly Property Debtor_DDAccountName As String
        Get
            If IsDesignMode Then Return "(DDAccountName Value)"
            Dim fkLU = Debtor_DebtorLK
            If fkLU Is Nothing Then 'there is no -ve form fkLU.ID.HasValue=false
                Return Nothing
            End If
            Return fkLU.DDAccountName
        End Get
    End Property
    Public ReadOnly Property Debtor_DDAccountName_Label As String
        Get
            Dim strOut As String = ""
            If Not UserGetLabelDsc("Debtor_DDAccountName", strOut) Then
                strOut = XperiosLanguage.GetLanguageString("DDAccountName", "DDAccount Name")
            End If
            Return strOut
        End Get
    End Property
    ''' <summary>
    ''' An empty account name hides the field in List mode. The hook can force either outcome.
    ''' </summary>
    Public ReadOnly Property Debtor_DDAccountName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_DDAccountName")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.List Then
                        If Me.Debtor_DDAccountName = "" Then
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

#End Region
#Region "Pair 15 DDAmount:Debtor"
    ''' <summary>
    ''' Decimal amount from the linked debtor. Design mode returns 1, which the _Formatted companion
    ''' shows as one unit of the current currency.
    ''' </summary>
    <VSEditor("tblDebtor", "DDAmount")>
    Public ReadOnly Property Debtor_DDAmount As Decimal
        Get
            If IsDesignMode Then Return 1
            Dim fkLU = Debtor_DebtorLK
            If fkLU Is Nothing Then 'there is no -ve form fkLU.ID.HasValue=false
                ' Nothing converts to 0 as a Decimal, so an unlinked debtor reads as a zero
                ' amount.
                Return Nothing
            End If
            Return fkLU.DDAmount
        End Get
    End Property
    ''' <summary>
    ''' The c format uses the current culture's currency symbol and decimal places. For example,
    ''' 25.5 renders as 25.50 with that symbol, and an unlinked debtor renders as a zero amount
    ''' rather than blank.
    ''' </summary>
    Public ReadOnly Property Debtor_DDAmount_Formatted As String
        Get
            Dim strOut As String = ""
            If Not UserGetFormattedValue("Debtor_DDAmount", strOut) Then
                strOut = String.Format("{0:c}", Me.Debtor_DDAmount)
            End If
            Return strOut
        End Get
    End Property
    Public ReadOnly Property Debtor_DDAmount_Label As String
        Get
            Dim strOut As String = ""
            If Not UserGetLabelDsc("Debtor_DDAmount", strOut) Then
                strOut = XperiosLanguage.GetLanguageString("DDAmount", "DDAmount")
            End If
            Return strOut
        End Get
    End Property
    Public ReadOnly Property Debtor_DDAmount_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_DDAmount")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.List Then
                        ' A zero amount hides the field in List mode, whether it was stored as 0
                        ' or comes from a missing debtor.
                        If Me.Debtor_DDAmount = 0 Then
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

#End Region
#Region "Pair 16 DDRef:Debtor"
    ''' <summary>
    ''' Reference text from the linked debtor. It follows the same design-mode and null rules as the
    ''' other debtor strings.
    ''' </summary>
    <VSEditor("tblDebtor", "DDRef", maxLength:=50)>
    Public ReadOnly Property Debtor_DDRef As String
        Get
            If IsDesignMode Then Return "(DDRef Value)"
            Dim fkLU = Debtor_DebtorLK
            If fkLU Is Nothing Then 'there is no -ve form fkLU.ID.HasValue=false
                Return Nothing
            End If
            Return fkLU.DDRef
        End Get
    End Property
    ''' <summary>
    ''' The language key DDRef is also the fallback text, so without a translation the caption reads
    ''' DDRef.
    ''' </summary>
    Public ReadOnly Property Debtor_DDRef_Label As String
        Get
            Dim strOut As String = ""
            If Not UserGetLabelDsc("Debtor_DDRef", strOut) Then
                strOut = XperiosLanguage.GetLanguageString("DDRef", "DDRef")
            End If
            Return strOut
        End Get
    End Property

#End Region
#End Region
#End Region
End Class
