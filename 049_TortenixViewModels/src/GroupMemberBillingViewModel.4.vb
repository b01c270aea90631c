' Exposes read-only display values for the debtor linked to a group member. Each value property
' reads one field from the LKDebtorViewModel held in Debtor_DebtorLK, and companion _Label,
' _Visible and, for the dates and the amount, _Formatted properties turn that field into a
' caption, a show-or-hide decision and display text. Control flows from a _Visible or _Formatted
' getter into the matching value getter, which checks Bootstrapper.isDesignMode first and only
' then reads Debtor_DebtorLK. Captions go through UserGetLabelDsc before
' EnsembleViewModel.GetTextString, and display text goes through UserGetFormattedValue before the
' built-in format. Nothing here stores state; each read recomputes its result from the lookup,
' ViewMode, the design flag and the hooks.
Imports System
Imports Zendevio.ViewModels
Imports Tortenix.Core.ViewModels
Imports Tortenix.Models
Imports Tortenix.Core
Imports Tortenix.DataProxy
Imports System.Threading
Partial Public Class GroupMemberBillingViewModel
    Inherits Tortenix.Core.ViewModels.ListModifyItemBaseViewModel

#Region "Properties"

#Region "Debtor_DebtorStatus"

    ''' <summary>
    ''' Every _Visible property in this class follows this rule. VisibleNever and InvisibleAlways
    ''' both hide the field. VisibleAlways and InvisibleNever both show it. VisibleWhenPopulated
    ''' depends on the view mode and the value.
    ''' </summary>
    Public ReadOnly Property Debtor_DebtorStatus_Visible As Boolean
        Get
            ' The key passed to UserCodeCheckVisibility is the property name without the _Visible
            ' suffix, written as a literal. Renaming a property does not update it, so the hook
            ' would go on receiving the old name. The hook is consulted first, and the value
            ' itself is read only on the VisibleWhenPopulated path in ViewMode.
            Select Case UserCodeCheckVisibility("Debtor_DebtorStatus")
                ' Select Case runs only the first Case that matches. Each enum value appears in
                ' just one Case here, so reordering the Case lines would not change any result.
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleNever, TortenixCoreEnums.CheckVisibilityEnum.InvisibleAlways
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleAlways, TortenixCoreEnums.CheckVisibilityEnum.InvisibleNever
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleWhenPopulated
                    ' Only ViewModeEnum.ViewMode hides an empty value. In every other mode the
                    ' field stays visible even when empty, so it can still be filled in.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode Then
                        ' The VB = operator treats Nothing as equal to "". So a blank value and a
                        ' missing debtor (Nothing) both count as empty and hide the field.
                        If Debtor_DebtorStatus = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                ' Any enum value not listed above hides the field. A new CheckVisibilityEnum
                ' member stays hidden here until it gets its own Case.
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region
#Region "Debtor_DebtAllowance"

    ''' <summary>
    ''' VSEditor names the table and column behind the property. MaxLength is given only on the text
    ''' columns, never on the Boolean, Date, Decimal or Integer ones.
    ''' </summary>
    <VSEditor("tblDebtor", "DebtAllowance")>
    Public ReadOnly Property Debtor_DebtAllowance As Boolean
        Get
            ' In design mode every value property returns a fixed sample and never reads
            ' Debtor_DebtorLK. The text and number samples are non-empty and non-zero, so
            ' VisibleWhenPopulated fields still show in the designer.
            If Bootstrapper.isDesignMode = True Then
                ' Unlike the text and number samples, this sample is simply the Boolean default.
                ' The field still shows in the designer under VisibleWhenPopulated, because both
                ' branches of Debtor_DebtAllowance_Visible return True for that case.
                Return False 'default for Boolean
            Else
                ' Debtor_DebtorLK is read once into a local. The null check and the member read
                ' then use the same instance, and the getter runs only once.
                Dim objLKDebtor As LKDebtorViewModel = Debtor_DebtorLK
                ' A missing debtor gives the type's default instead of throwing. Every value
                ' property in this class does the same.
                If objLKDebtor Is Nothing Then
                    ' Returning False here means a missing debtor cannot be told apart from a
                    ' debtor whose DebtAllowance really is False by reading this property alone.
                    Return False 'default for Boolean
                End If

                ' The lookup's value is returned unchanged. The getter keeps no copy, so each read
                ' goes back to Debtor_DebtorLK.
                Return objLKDebtor.DebtAllowance
            End If
        End Get
    End Property

    ''' <summary>
    ''' Captions are recomputed on every read. Nothing here caches the result, so both the override
    ''' hook and the text lookup run again each time this property is read.
    ''' </summary>
    Public ReadOnly Property Debtor_DebtAllowance_Label As String
        Get
            Dim strLabel As String = ""
            ' An override from UserGetLabelDsc takes precedence. The translated text is looked up
            ' only when the override call returns False. The override is keyed by the Debtor_
            ' property name, but the text lookup uses the bare column name.
            If UserGetLabelDsc("Debtor_DebtAllowance", strLabel) = False Then
                strLabel = EnsembleViewModel.GetTextString("DebtAllowance", "Debt Allowance")
            End If
            ' If UserGetLabelDsc returns True, strLabel is returned whatever it holds, even "",
            ' and GetTextString is never called.
            Return strLabel
        End Get
    End Property

    Public ReadOnly Property Debtor_DebtAllowance_Visible As Boolean
        Get
            ' Here the value is never read at all. VisibleWhenPopulated returns True without
            ' calling Debtor_DebtAllowance, so this getter never touches Debtor_DebtorLK.
            Select Case UserCodeCheckVisibility("Debtor_DebtAllowance")
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleNever, TortenixCoreEnums.CheckVisibilityEnum.InvisibleAlways
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleAlways, TortenixCoreEnums.CheckVisibilityEnum.InvisibleNever
                    Return True
                ' A Boolean has no empty state, so False counts as populated. For that reason both
                ' branches return True, and the field shows in every mode.
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleWhenPopulated
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region
#Region "Debtor_DebtAllowanceDate"

    <VSEditor("tblDebtor", "DebtAllowanceDate")>
    Public ReadOnly Property Debtor_DebtAllowanceDate As Date?
        Get
            ' A fixed design-time sample date, converted from text by CDate.
            If Bootstrapper.isDesignMode Then
                ' CDate turns the literal into a Date, which becomes a Date? with a value.
                ' Whenever design mode returns, HasValue is True, so the sample never hides under
                ' VisibleWhenPopulated.
                Return CDate("01-Jan-2000")
            Else
                Dim objLKDebtor As LKDebtorViewModel = Debtor_DebtorLK
                If objLKDebtor Is Nothing Then
                    ' A missing debtor gives a null Date?. _Formatted turns that into "", and
                    ' VisibleWhenPopulated hides it in ViewMode.
                    Return Nothing
                End If

                ' The stored Date? is passed through with any time of day it holds. The dd-MMM-yy
                ' format used by _Formatted shows no time, so two values on the same day but at
                ' different times display the same text.
                Return objLKDebtor.DebtAllowanceDate
            End If
        End Get
    End Property

    Public ReadOnly Property Debtor_DebtAllowanceDate_Formatted As String
        Get
            ' FormattedVal starts as "". That is what the property returns for a null date when no
            ' override applies.
            Dim FormattedVal As String = ""
            ' An override from UserGetFormattedValue replaces the built-in format entirely,
            ' whether the date is null or not.
            If UserGetFormattedValue("Debtor_DebtAllowanceDate", FormattedVal) = False Then
                ' A null date stays "" here. It is never passed to String.Format.
                If Debtor_DebtAllowanceDate.HasValue = True Then
                    ' The provider is CurrentUICulture, not CurrentCulture. The abbreviated month
                    ' name follows the display language, not the regional format settings. "yy"
                    ' keeps only the last two digits of the year.
                    FormattedVal = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Debtor_DebtAllowanceDate)
                End If
            End If
            ' Worked example: the design-time date of 1 January 2000, under an English UI culture
            ' such as en-GB, becomes "01-Jan-00". A null date with no override returns "".
            Return FormattedVal
        End Get
    End Property
    Public ReadOnly Property Debtor_DebtAllowanceDate_Label As String
        Get
            Dim strLabel As String = ""
            If UserGetLabelDsc("Debtor_DebtAllowanceDate", strLabel) = False Then
                strLabel = EnsembleViewModel.GetTextString("DebtAllowanceDate", "Debt Allowance Date")
            End If
            Return strLabel
        End Get
    End Property

    Public ReadOnly Property Debtor_DebtAllowanceDate_Visible As Boolean
        Get
            ' Only the VisibleWhenPopulated case in ViewMode calls Debtor_DebtAllowanceDate, and
            ' through it Debtor_DebtorLK. Every other case is decided from the hook's answer
            ' alone.
            Select Case UserCodeCheckVisibility("Debtor_DebtAllowanceDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleNever, TortenixCoreEnums.CheckVisibilityEnum.InvisibleAlways
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleAlways, TortenixCoreEnums.CheckVisibilityEnum.InvisibleNever
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleWhenPopulated
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode Then
                        ' A Date? does have an empty state, so only a null date hides here. This
                        ' differs from the Boolean fields, which always show under
                        ' VisibleWhenPopulated.
                        If Debtor_DebtAllowanceDate.HasValue = False Then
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
#Region "Debtor_DebtAllowanceNotes"

    ''' <summary>
    ''' MaxLength:=4000 is the largest limit in this file. The getter does not trim or truncate, so
    ''' it returns the text at whatever length the lookup holds.
    ''' </summary>
    <VSEditor("tblDebtor", "DebtAllowanceNotes", MaxLength:=4000)>
    Public ReadOnly Property Debtor_DebtAllowanceNotes As String
        Get
            If Bootstrapper.isDesignMode = True Then
                ' The sample text names its own column in parentheses, so each text field shows
                ' distinct text in the designer.
                Return "(DebtAllowanceNotes Value)"
            Else
                Dim objLKDebtor As LKDebtorViewModel = Debtor_DebtorLK
                If objLKDebtor Is Nothing Then
                    ' This is a null string, not "". Callers that call string methods on the
                    ' result must allow for Nothing. The = "" check in _Visible already treats it
                    ' as empty.
                    Return Nothing
                End If

                ' The text is returned as stored. A value made only of spaces, such as "   ", is
                ' not equal to "" under VB's = operator, so _Visible still shows it in ViewMode.
                Return objLKDebtor.DebtAllowanceNotes
            End If
        End Get
    End Property

    Public ReadOnly Property Debtor_DebtAllowanceNotes_Label As String
        Get
            Dim strLabel As String = ""
            If UserGetLabelDsc("Debtor_DebtAllowanceNotes", strLabel) = False Then
                strLabel = EnsembleViewModel.GetTextString("DebtAllowanceNotes", "Debt Allowance Notes")
            End If
            Return strLabel
        End Get
    End Property

    Public ReadOnly Property Debtor_DebtAllowanceNotes_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_DebtAllowanceNotes")
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleNever, TortenixCoreEnums.CheckVisibilityEnum.InvisibleAlways
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleAlways, TortenixCoreEnums.CheckVisibilityEnum.InvisibleNever
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleWhenPopulated
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode Then
                        ' Each read of this _Visible in ViewMode calls the
                        ' Debtor_DebtAllowanceNotes getter again, which in turn reads
                        ' Debtor_DebtorLK. No value is kept between reads.
                        If Debtor_DebtAllowanceNotes = "" Then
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
#Region "Debtor_DDSortCode"

    ''' <summary>
    ''' The sort code is a String with MaxLength:=8, so it is kept as text. Leading zeros in the
    ''' stored value survive, and no numeric parsing happens in this getter.
    ''' </summary>
    <VSEditor("tblDebtor", "DDSortCode", MaxLength:=8)>
    Public ReadOnly Property Debtor_DDSortCode As String
        Get
            If Bootstrapper.isDesignMode = True Then
                Return "(DDSortCode Value)"
            Else
                Dim objLKDebtor As LKDebtorViewModel = Debtor_DebtorLK
                If objLKDebtor Is Nothing Then
                    Return Nothing
                End If

                Return objLKDebtor.DDSortCode
            End If
        End Get
    End Property

    Public ReadOnly Property Debtor_DDSortCode_Label As String
        Get
            Dim strLabel As String = ""
            If UserGetLabelDsc("Debtor_DDSortCode", strLabel) = False Then
                ' The key and the fallback are separate literals. Changing the default caption
                ' text does not change which text entry is looked up, and changing the key does
                ' not change the fallback.
                strLabel = EnsembleViewModel.GetTextString("DDSortCode", "DDSort Code")
            End If
            Return strLabel
        End Get
    End Property

    Public ReadOnly Property Debtor_DDSortCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_DDSortCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleNever, TortenixCoreEnums.CheckVisibilityEnum.InvisibleAlways
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleAlways, TortenixCoreEnums.CheckVisibilityEnum.InvisibleNever
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleWhenPopulated
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode Then
                        If Debtor_DDSortCode = "" Then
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
#Region "Debtor_DDAccountNo"

    ''' <summary>
    ''' This field is also text with MaxLength:=8, like DDSortCode. The getter returns the stored
    ''' text without checking its length against MaxLength.
    ''' </summary>
    <VSEditor("tblDebtor", "DDAccountNo", MaxLength:=8)>
    Public ReadOnly Property Debtor_DDAccountNo As String
        Get
            If Bootstrapper.isDesignMode = True Then
                Return "(DDAccountNo Value)"
            Else
                Dim objLKDebtor As LKDebtorViewModel = Debtor_DebtorLK
                If objLKDebtor Is Nothing Then
                    Return Nothing
                End If

                Return objLKDebtor.DDAccountNo
            End If
        End Get
    End Property

    Public ReadOnly Property Debtor_DDAccountNo_Label As String
        Get
            Dim strLabel As String = ""
            If UserGetLabelDsc("Debtor_DDAccountNo", strLabel) = False Then
                strLabel = EnsembleViewModel.GetTextString("DDAccountNo", "DDAccount No")
            End If
            Return strLabel
        End Get
    End Property

    Public ReadOnly Property Debtor_DDAccountNo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_DDAccountNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleNever, TortenixCoreEnums.CheckVisibilityEnum.InvisibleAlways
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleAlways, TortenixCoreEnums.CheckVisibilityEnum.InvisibleNever
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleWhenPopulated
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode Then
                        ' This is a text comparison. An account number of "0" is not "" and stays
                        ' visible, whereas the Decimal Debtor_DDAmount hides at 0.
                        If Debtor_DDAccountNo = "" Then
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
#Region "Debtor_DDAccountName"

    ''' <summary>
    ''' The account name has MaxLength:=60. As with the other text fields, the value comes back
    ''' untrimmed, so any leading or trailing spaces from the lookup reach the view.
    ''' </summary>
    <VSEditor("tblDebtor", "DDAccountName", MaxLength:=60)>
    Public ReadOnly Property Debtor_DDAccountName As String
        Get
            If Bootstrapper.isDesignMode = True Then
                Return "(DDAccountName Value)"
            Else
                Dim objLKDebtor As LKDebtorViewModel = Debtor_DebtorLK
                If objLKDebtor Is Nothing Then
                    Return Nothing
                End If

                Return objLKDebtor.DDAccountName
            End If
        End Get
    End Property

    Public ReadOnly Property Debtor_DDAccountName_Label As String
        Get
            Dim strLabel As String = ""
            If UserGetLabelDsc("Debtor_DDAccountName", strLabel) = False Then
                strLabel = EnsembleViewModel.GetTextString("DDAccountName", "DDAccount Name")
            End If
            Return strLabel
        End Get
    End Property

    Public ReadOnly Property Debtor_DDAccountName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_DDAccountName")
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleNever, TortenixCoreEnums.CheckVisibilityEnum.InvisibleAlways
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleAlways, TortenixCoreEnums.CheckVisibilityEnum.InvisibleNever
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleWhenPopulated
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode Then
                        If Debtor_DDAccountName = "" Then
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
#Region "Debtor_DDAmount"

    <VSEditor("tblDebtor", "DDAmount")>
    Public ReadOnly Property Debtor_DDAmount As Decimal
        Get
            If Bootstrapper.isDesignMode Then
                ' The design-time sample is 1, not 0, so the currency format has a non-zero value
                ' to show.
                Return 1
            Else
                Dim objLKDebtor As LKDebtorViewModel = Debtor_DebtorLK
                If objLKDebtor Is Nothing Then
                    ' In a Decimal property, Return Nothing yields 0. A missing debtor therefore
                    ' looks exactly like a real zero direct-debit amount to _Formatted and
                    ' _Visible.
                    Return Nothing
                End If

                ' The stored amount is returned unrounded. Rounding happens only in _Formatted:
                ' under en-GB, 12.346 displays as "£12.35" while this property still returns
                ' 12.346.
                Return objLKDebtor.DDAmount
            End If
        End Get
    End Property

    Public ReadOnly Property Debtor_DDAmount_Formatted As String
        Get
            Dim FormattedVal As String = ""
            ' The override hook gets "Debtor_DDAmount" as its key. That is the same key this field
            ' uses for its label and visibility hooks.
            If UserGetFormattedValue("Debtor_DDAmount", FormattedVal) = False Then
                ' No provider is passed, so {0:c} uses CurrentCulture for the symbol, decimals and
                ' separators. The date fields use CurrentUICulture instead. Under en-GB, the value
                ' 1 gives "£1.00" and the no-debtor 0 gives "£0.00". Without an override, this
                ' text is never empty.
                FormattedVal = String.Format("{0:c}", Debtor_DDAmount)
            End If
            ' A negative amount such as -5 is non-zero, so it shows under VisibleWhenPopulated.
            ' Under en-GB the currency format gives "-£5.00".
            Return FormattedVal
        End Get
    End Property
    Public ReadOnly Property Debtor_DDAmount_Label As String
        Get
            Dim strLabel As String = ""
            If UserGetLabelDsc("Debtor_DDAmount", strLabel) = False Then
                ' Here the key and the fallback are both "DDAmount". Without a text entry, the
                ' caption is the bare column name.
                strLabel = EnsembleViewModel.GetTextString("DDAmount", "DDAmount")
            End If
            Return strLabel
        End Get
    End Property

    Public ReadOnly Property Debtor_DDAmount_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_DDAmount")
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleNever, TortenixCoreEnums.CheckVisibilityEnum.InvisibleAlways
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleAlways, TortenixCoreEnums.CheckVisibilityEnum.InvisibleNever
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleWhenPopulated
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode Then
                        ' Zero hides the field in ViewMode. That covers both a stored zero amount
                        ' and the default returned when no debtor is loaded.
                        If Debtor_DDAmount = 0 Then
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
#Region "Debtor_DDRef"

    ''' <summary>
    ''' DDRef holds up to 50 characters per its MaxLength. It is plain text with the same handling
    ''' of Nothing and "" as the other String fields.
    ''' </summary>
    <VSEditor("tblDebtor", "DDRef", MaxLength:=50)>
    Public ReadOnly Property Debtor_DDRef As String
        Get
            If Bootstrapper.isDesignMode = True Then
                Return "(DDRef Value)"
            Else
                Dim objLKDebtor As LKDebtorViewModel = Debtor_DebtorLK
                If objLKDebtor Is Nothing Then
                    Return Nothing
                End If

                Return objLKDebtor.DDRef
            End If
        End Get
    End Property

    Public ReadOnly Property Debtor_DDRef_Label As String
        Get
            Dim strLabel As String = ""
            If UserGetLabelDsc("Debtor_DDRef", strLabel) = False Then
                strLabel = EnsembleViewModel.GetTextString("DDRef", "DDRef")
            End If
            Return strLabel
        End Get
    End Property

    Public ReadOnly Property Debtor_DDRef_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_DDRef")
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleNever, TortenixCoreEnums.CheckVisibilityEnum.InvisibleAlways
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleAlways, TortenixCoreEnums.CheckVisibilityEnum.InvisibleNever
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleWhenPopulated
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode Then
                        If Debtor_DDRef = "" Then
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
#Region "Debtor_DDStartDate"

    <VSEditor("tblDebtor", "DDStartDate")>
    Public ReadOnly Property Debtor_DDStartDate As Date?
        Get
            If Bootstrapper.isDesignMode Then
                Return CDate("01-Jan-2000")
            Else
                Dim objLKDebtor As LKDebtorViewModel = Debtor_DebtorLK
                If objLKDebtor Is Nothing Then
                    Return Nothing
                End If

                ' A null start date is passed through unchanged. _Formatted and _Visible treat it
                ' as empty.
                Return objLKDebtor.DDStartDate
            End If
        End Get
    End Property

    Public ReadOnly Property Debtor_DDStartDate_Formatted As String
        Get
            Dim FormattedVal As String = ""
            If UserGetFormattedValue("Debtor_DDStartDate", FormattedVal) = False Then
                ' Debtor_DDStartDate is read twice here, once for HasValue and once for
                ' String.Format. Each read repeats the design-mode check and the Debtor_DebtorLK
                ' lookup.
                If Debtor_DDStartDate.HasValue = True Then
                    FormattedVal = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Debtor_DDStartDate)
                End If
            End If
            Return FormattedVal
        End Get
    End Property
    Public ReadOnly Property Debtor_DDStartDate_Label As String
        Get
            Dim strLabel As String = ""
            If UserGetLabelDsc("Debtor_DDStartDate", strLabel) = False Then
                strLabel = EnsembleViewModel.GetTextString("DDStartDate", "DDStart Date")
            End If
            Return strLabel
        End Get
    End Property

    Public ReadOnly Property Debtor_DDStartDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_DDStartDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleNever, TortenixCoreEnums.CheckVisibilityEnum.InvisibleAlways
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleAlways, TortenixCoreEnums.CheckVisibilityEnum.InvisibleNever
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleWhenPopulated
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode Then
                        If Debtor_DDStartDate.HasValue = False Then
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
#Region "Debtor_GiftAidAgreementDate"

    <VSEditor("tblDebtor", "GiftAidAgreementDate")>
    Public ReadOnly Property Debtor_GiftAidAgreementDate As Date?
        Get
            If Bootstrapper.isDesignMode Then
                ' This is the same fixed sample as the other date fields, so all three dates show
                ' identical text in the designer.
                Return CDate("01-Jan-2000")
            Else
                Dim objLKDebtor As LKDebtorViewModel = Debtor_DebtorLK
                If objLKDebtor Is Nothing Then
                    Return Nothing
                End If

                Return objLKDebtor.GiftAidAgreementDate
            End If
        End Get
    End Property

    Public ReadOnly Property Debtor_GiftAidAgreementDate_Formatted As String
        Get
            Dim FormattedVal As String = ""
            If UserGetFormattedValue("Debtor_GiftAidAgreementDate", FormattedVal) = False Then
                If Debtor_GiftAidAgreementDate.HasValue = True Then
                    ' Passing the Date? to String.Format boxes it. With HasValue True, the box
                    ' holds the plain Date, so the dd-MMM-yy pattern is applied as a date format.
                    FormattedVal = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Debtor_GiftAidAgreementDate)
                End If
            End If
            Return FormattedVal
        End Get
    End Property
    Public ReadOnly Property Debtor_GiftAidAgreementDate_Label As String
        Get
            Dim strLabel As String = ""
            If UserGetLabelDsc("Debtor_GiftAidAgreementDate", strLabel) = False Then
                strLabel = EnsembleViewModel.GetTextString("GiftAidAgreementDate", "Gift Aid Agreement Date")
            End If
            Return strLabel
        End Get
    End Property

    Public ReadOnly Property Debtor_GiftAidAgreementDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_GiftAidAgreementDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleNever, TortenixCoreEnums.CheckVisibilityEnum.InvisibleAlways
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleAlways, TortenixCoreEnums.CheckVisibilityEnum.InvisibleNever
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleWhenPopulated
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode Then
                        If Debtor_GiftAidAgreementDate.HasValue = False Then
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
#Region "Debtor_ContactName"

    ''' <summary>
    ''' The contact fields below map to tblContact but are still read through the debtor lookup. A
    ''' missing debtor empties them as well.
    ''' </summary>
    <VSEditor("tblContact", "ContactName", MaxLength:=100)>
    Public ReadOnly Property Debtor_ContactName As String
        Get
            If Bootstrapper.isDesignMode = True Then
                Return "(ContactName Value)"
            Else
                Dim objLKDebtor As LKDebtorViewModel = Debtor_DebtorLK
                If objLKDebtor Is Nothing Then
                    Return Nothing
                End If

                ' ContactName is returned whole. It is not built from Debtor_Title,
                ' Debtor_FirstName and Debtor_LastName, which are separate properties read from
                ' their own lookup members.
                Return objLKDebtor.ContactName
            End If
        End Get
    End Property

    Public ReadOnly Property Debtor_ContactName_Label As String
        Get
            Dim strLabel As String = ""
            If UserGetLabelDsc("Debtor_ContactName", strLabel) = False Then
                strLabel = EnsembleViewModel.GetTextString("ContactName", "Contact Name")
            End If
            Return strLabel
        End Get
    End Property

    Public ReadOnly Property Debtor_ContactName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_ContactName")
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleNever, TortenixCoreEnums.CheckVisibilityEnum.InvisibleAlways
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleAlways, TortenixCoreEnums.CheckVisibilityEnum.InvisibleNever
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleWhenPopulated
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode Then
                        If Debtor_ContactName = "" Then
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
#Region "Debtor_Individual"

    ''' <summary>
    ''' Like Debtor_DebtAllowance, this is a Boolean read through the debtor lookup, even though its
    ''' column is on tblContact.
    ''' </summary>
    <VSEditor("tblContact", "Individual")>
    Public ReadOnly Property Debtor_Individual As Boolean
        Get
            If Bootstrapper.isDesignMode = True Then
                ' Design mode shows False, the same value a missing debtor gives. The two cases
                ' look identical on screen.
                Return False 'default for Boolean
            Else
                Dim objLKDebtor As LKDebtorViewModel = Debtor_DebtorLK
                If objLKDebtor Is Nothing Then
                    Return False 'default for Boolean
                End If

                Return objLKDebtor.Individual
            End If
        End Get
    End Property

    Public ReadOnly Property Debtor_Individual_Label As String
        Get
            Dim strLabel As String = ""
            If UserGetLabelDsc("Debtor_Individual", strLabel) = False Then
                strLabel = EnsembleViewModel.GetTextString("Individual", "Individual")
            End If
            Return strLabel
        End Get
    End Property

    Public ReadOnly Property Debtor_Individual_Visible As Boolean
        Get
            ' As in Debtor_DebtAllowance_Visible, the Debtor_Individual getter is never called
            ' from this property, so a visibility check does not read Debtor_DebtorLK.
            Select Case UserCodeCheckVisibility("Debtor_Individual")
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleNever, TortenixCoreEnums.CheckVisibilityEnum.InvisibleAlways
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleAlways, TortenixCoreEnums.CheckVisibilityEnum.InvisibleNever
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleWhenPopulated
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode Then
                        ' Same as the other Boolean field: False counts as populated, so both
                        ' branches show the field.
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region
#Region "Debtor_ContactCategory"

    <VSEditor("tblContact", "ContactCategory")>
    Public ReadOnly Property Debtor_ContactCategory As Integer
        Get
            If Bootstrapper.isDesignMode Then
                ' The design-time sample is 1 so that VisibleWhenPopulated does not hide the field
                ' in the designer.
                Return 1
            Else
                Dim objLKDebtor As LKDebtorViewModel = Debtor_DebtorLK
                If objLKDebtor Is Nothing Then
                    ' In an Integer property, Return Nothing yields 0. So a missing debtor and a
                    ' stored category of 0 look the same to _Visible.
                    Return Nothing
                End If

                ' The lookup's Integer is returned unchanged. A negative category still counts as
                ' populated in _Visible, since only exactly 0 hides it.
                Return objLKDebtor.ContactCategory
            End If
        End Get
    End Property

    Public ReadOnly Property Debtor_ContactCategory_Label As String
        Get
            Dim strLabel As String = ""
            If UserGetLabelDsc("Debtor_ContactCategory", strLabel) = False Then
                strLabel = EnsembleViewModel.GetTextString("ContactCategory", "Contact Category")
            End If
            Return strLabel
        End Get
    End Property

    Public ReadOnly Property Debtor_ContactCategory_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_ContactCategory")
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleNever, TortenixCoreEnums.CheckVisibilityEnum.InvisibleAlways
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleAlways, TortenixCoreEnums.CheckVisibilityEnum.InvisibleNever
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleWhenPopulated
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode Then
                        ' Zero is treated as no category. Any category actually stored as 0 is
                        ' hidden in ViewMode under VisibleWhenPopulated.
                        If Debtor_ContactCategory = 0 Then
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
#Region "Debtor_Title"

    ''' <summary>
    ''' Title allows at most 10 characters by MaxLength. It is read and shown apart from the name
    ''' fields, and in ViewMode a blank title hides independently of them.
    ''' </summary>
    <VSEditor("tblContact", "Title", MaxLength:=10)>
    Public ReadOnly Property Debtor_Title As String
        Get
            If Bootstrapper.isDesignMode = True Then
                Return "(Title Value)"
            Else
                Dim objLKDebtor As LKDebtorViewModel = Debtor_DebtorLK
                If objLKDebtor Is Nothing Then
                    Return Nothing
                End If

                Return objLKDebtor.Title
            End If
        End Get
    End Property

    Public ReadOnly Property Debtor_Title_Label As String
        Get
            Dim strLabel As String = ""
            If UserGetLabelDsc("Debtor_Title", strLabel) = False Then
                strLabel = EnsembleViewModel.GetTextString("Title", "Title")
            End If
            Return strLabel
        End Get
    End Property

    Public ReadOnly Property Debtor_Title_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_Title")
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleNever, TortenixCoreEnums.CheckVisibilityEnum.InvisibleAlways
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleAlways, TortenixCoreEnums.CheckVisibilityEnum.InvisibleNever
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleWhenPopulated
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode Then
                        If Debtor_Title = "" Then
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
#Region "Debtor_FirstName"

    <VSEditor("tblContact", "FirstName", MaxLength:=30)>
    Public ReadOnly Property Debtor_FirstName As String
        Get
            If Bootstrapper.isDesignMode = True Then
                Return "(FirstName Value)"
            Else
                Dim objLKDebtor As LKDebtorViewModel = Debtor_DebtorLK
                If objLKDebtor Is Nothing Then
                    Return Nothing
                End If

                Return objLKDebtor.FirstName
            End If
        End Get
    End Property

    Public ReadOnly Property Debtor_FirstName_Label As String
        Get
            Dim strLabel As String = ""
            If UserGetLabelDsc("Debtor_FirstName", strLabel) = False Then
                strLabel = EnsembleViewModel.GetTextString("FirstName", "First Name")
            End If
            Return strLabel
        End Get
    End Property

    Public ReadOnly Property Debtor_FirstName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_FirstName")
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleNever, TortenixCoreEnums.CheckVisibilityEnum.InvisibleAlways
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleAlways, TortenixCoreEnums.CheckVisibilityEnum.InvisibleNever
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleWhenPopulated
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode Then
                        If Debtor_FirstName = "" Then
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
#Region "Debtor_LastName"

    ''' <summary>
    ''' LastName, like FirstName, has MaxLength:=30. Each name part has its own label key,
    ''' visibility hook key and design sample.
    ''' </summary>
    <VSEditor("tblContact", "LastName", MaxLength:=30)>
    Public ReadOnly Property Debtor_LastName As String
        Get
            If Bootstrapper.isDesignMode = True Then
                Return "(LastName Value)"
            Else
                Dim objLKDebtor As LKDebtorViewModel = Debtor_DebtorLK
                If objLKDebtor Is Nothing Then
                    Return Nothing
                End If

                Return objLKDebtor.LastName
            End If
        End Get
    End Property

    Public ReadOnly Property Debtor_LastName_Label As String
        Get
            Dim strLabel As String = ""
            If UserGetLabelDsc("Debtor_LastName", strLabel) = False Then
                strLabel = EnsembleViewModel.GetTextString("LastName", "Last Name")
            End If
            Return strLabel
        End Get
    End Property

    Public ReadOnly Property Debtor_LastName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_LastName")
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleNever, TortenixCoreEnums.CheckVisibilityEnum.InvisibleAlways
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleAlways, TortenixCoreEnums.CheckVisibilityEnum.InvisibleNever
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleWhenPopulated
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode Then
                        If Debtor_LastName = "" Then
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
#Region "Debtor_AddressLine1"

    <VSEditor("tblContact", "AddressLine1", MaxLength:=50)>
    Public ReadOnly Property Debtor_AddressLine1 As String
        Get
            If Bootstrapper.isDesignMode = True Then
                Return "(AddressLine1 Value)"
            Else
                Dim objLKDebtor As LKDebtorViewModel = Debtor_DebtorLK
                If objLKDebtor Is Nothing Then
                    Return Nothing
                End If

                Return objLKDebtor.AddressLine1
            End If
        End Get
    End Property

    Public ReadOnly Property Debtor_AddressLine1_Label As String
        Get
            Dim strLabel As String = ""
            If UserGetLabelDsc("Debtor_AddressLine1", strLabel) = False Then
                strLabel = EnsembleViewModel.GetTextString("AddressLine1", "Address Line 1")
            End If
            Return strLabel
        End Get
    End Property

    Public ReadOnly Property Debtor_AddressLine1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_AddressLine1")
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleNever, TortenixCoreEnums.CheckVisibilityEnum.InvisibleAlways
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleAlways, TortenixCoreEnums.CheckVisibilityEnum.InvisibleNever
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleWhenPopulated
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode Then
                        If Debtor_AddressLine1 = "" Then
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
#Region "Debtor_AddressLine2"

    <VSEditor("tblContact", "AddressLine2", MaxLength:=50)>
    Public ReadOnly Property Debtor_AddressLine2 As String
        Get
            If Bootstrapper.isDesignMode = True Then
                Return "(AddressLine2 Value)"
            Else
                Dim objLKDebtor As LKDebtorViewModel = Debtor_DebtorLK
                If objLKDebtor Is Nothing Then
                    Return Nothing
                End If

                Return objLKDebtor.AddressLine2
            End If
        End Get
    End Property

    Public ReadOnly Property Debtor_AddressLine2_Label As String
        Get
            Dim strLabel As String = ""
            If UserGetLabelDsc("Debtor_AddressLine2", strLabel) = False Then
                strLabel = EnsembleViewModel.GetTextString("AddressLine2", "Address Line 2")
            End If
            Return strLabel
        End Get
    End Property

    Public ReadOnly Property Debtor_AddressLine2_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_AddressLine2")
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleNever, TortenixCoreEnums.CheckVisibilityEnum.InvisibleAlways
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleAlways, TortenixCoreEnums.CheckVisibilityEnum.InvisibleNever
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleWhenPopulated
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode Then
                        If Debtor_AddressLine2 = "" Then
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
#Region "Debtor_Town"

    ''' <summary>
    ''' Town and County follow the same text pattern, with MaxLength:=50. The same limit is used for
    ''' both address lines and DDRef.
    ''' </summary>
    <VSEditor("tblContact", "Town", MaxLength:=50)>
    Public ReadOnly Property Debtor_Town As String
        Get
            If Bootstrapper.isDesignMode = True Then
                Return "(Town Value)"
            Else
                Dim objLKDebtor As LKDebtorViewModel = Debtor_DebtorLK
                If objLKDebtor Is Nothing Then
                    Return Nothing
                End If

                Return objLKDebtor.Town
            End If
        End Get
    End Property

    Public ReadOnly Property Debtor_Town_Label As String
        Get
            Dim strLabel As String = ""
            If UserGetLabelDsc("Debtor_Town", strLabel) = False Then
                strLabel = EnsembleViewModel.GetTextString("Town", "Town")
            End If
            Return strLabel
        End Get
    End Property

    Public ReadOnly Property Debtor_Town_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_Town")
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleNever, TortenixCoreEnums.CheckVisibilityEnum.InvisibleAlways
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleAlways, TortenixCoreEnums.CheckVisibilityEnum.InvisibleNever
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleWhenPopulated
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode Then
                        If Debtor_Town = "" Then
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
#Region "Debtor_County"

    <VSEditor("tblContact", "County", MaxLength:=50)>
    Public ReadOnly Property Debtor_County As String
        Get
            If Bootstrapper.isDesignMode = True Then
                Return "(County Value)"
            Else
                Dim objLKDebtor As LKDebtorViewModel = Debtor_DebtorLK
                If objLKDebtor Is Nothing Then
                    Return Nothing
                End If

                ' A missing debtor gives Nothing. A blank county from the lookup is returned as
                ' stored, not replaced with Nothing.
                Return objLKDebtor.County
            End If
        End Get
    End Property

    ''' <summary>
    ''' Like every _Label getter here, this one never reads Debtor_DebtorLK. The caption is still
    ''' produced when no debtor is loaded and the value is Nothing.
    ''' </summary>
    Public ReadOnly Property Debtor_County_Label As String
        Get
            Dim strLabel As String = ""
            If UserGetLabelDsc("Debtor_County", strLabel) = False Then
                strLabel = EnsembleViewModel.GetTextString("County", "County")
            End If
            Return strLabel
        End Get
    End Property

#End Region

#End Region

End Class
