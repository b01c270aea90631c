' Exposes fields of the debtor linked to an activity plan as read-only view-model properties, each
' reading through Debtor_DebtorLK to an LKDebtorViewModel rather than holding its own copy. Each
' field has a value getter and a caption getter, and every field except Archive also has a
' visibility getter. The amount and the two dates also have a formatted-text getter. Captions,
' formatted text and visibility first ask the user-code hooks UserGetLabelDsc,
' UserGetFormattedValue and UserCodeCheckVisibility, and use built-in defaults only when the hook
' declines. No state is stored here: results depend on Debtor_DebtorLK, ViewMode and the
' design-mode flag, so every getter recomputes on each read.
Imports Tortenix.Core.ViewModels

Partial Public Class ActivityPlanViewModel
    Inherits Tortenix.Core.ViewModels.ListModifyItemBaseViewModel


#Region " LKs "
#Region " LK Properties "

#Region " Debtor_DDAmount "
    ''' <summary>
    ''' Designer Editor for column DDAmount
    ''' </summary>
    <Core.VSEditor("tblDebtor", "DDAmount")>
    Public ReadOnly Property Debtor_DDAmount() As Decimal
        Get
            ' In design mode a fixed amount of 1 is returned without touching Debtor_DebtorLK. The
            ' designer therefore has a value to render, and the Entry-mode check in
            ' Debtor_DDAmount_Visible sees a non-zero amount and shows the field.
            If Bootstrapper.isDesignMode Then Return 1
            ' The linked debtor view model is fetched afresh on every read and kept in a local, so
            ' the null test and the member access below use the same instance.
            Dim obj As LKDebtorViewModel = Me.Debtor_DebtorLK
            ' Returning Nothing from a Decimal property yields 0. A missing debtor and a stored
            ' amount of zero therefore look the same, both to callers and to
            ' Debtor_DDAmount_Visible.
            If obj Is Nothing Then Return Nothing
            Return obj.DDAmount
        End Get
    End Property
    Public ReadOnly Property Debtor_DDAmount_Formatted() As String
        Get
            Dim v As String = ""
            ' The hook gets first say. When it returns True, whatever text it left in v is
            ' returned unchanged and the default currency formatting is skipped. The key passed is
            ' the property name, so user code can target this field alone.
            If Not Me.UserGetFormattedValue("Debtor_DDAmount", v) Then
                ' Without a provider, {0:c} uses the current thread culture's currency symbol and
                ' decimal places, so 12.5 under an en-GB culture becomes £12.50. A missing debtor
                ' reads as 0 and so prints as a zero amount, not as blank text.
                v = String.Format("{0:c}", Debtor_DDAmount)
            End If
            ' Callers always get a string: either the hook's text or the currency text. The
            ' formatted getter never returns Nothing unless the hook leaves Nothing in v.
            Return v
        End Get
    End Property
    ''' <summary>
    ''' Form prompt; user can override label with UserGetLabelDsc method (only).
    ''' </summary>
    Public ReadOnly Property Debtor_DDAmount_Label() As String
        Get
            Dim v As String = ""
            ' Caption lookup order: a user-code override first, and only when UserGetLabelDsc
            ' returns False does the text-resource lookup run.
            If Not Me.UserGetLabelDsc("Debtor_DDAmount", v) Then
                ' GetTextString receives the bare column name as its key plus a readable default
                ' caption. The same two-argument pattern, with a per-field key and default, is
                ' used by every caption getter in this region.
                v = EnsembleViewModel.GetTextString("DDAmount", "DDAmount")
            End If
            Return v
        End Get
    End Property
    Public ReadOnly Property Debtor_DDAmount_Visible() As Boolean
        Get
            ' Visibility is decided in two tiers. The UserCodeCheckVisibility hook can force Hide
            ' or Show outright, and only UseDefault falls through to the ViewMode rule below.
            Select Case UserCodeCheckVisibility("Debtor_DDAmount")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    Select Case ViewMode
                        Case Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Entry
                            ' In Entry mode an amount of 0 hides the field. Because a missing
                            ' debtor also reads as 0, the field is hidden in that case too, while
                            ' a negative amount such as -5 is shown.
                            If Debtor_DDAmount = 0 Then Return False
                            Return True
                        Case Else
                            ' Any view mode other than Entry shows the field regardless of its
                            ' value, so empty values are displayed there rather than hidden.
                            Return True
                    End Select
            End Select
            ' This line is reached only when the hook returns a CheckVisibilityEnum value other
            ' than the three handled above; any such value hides the field.
            Return False
        End Get
    End Property
#End Region ' " Debtor_DDAmount "

#Region " Debtor_DDRef "
    ''' <summary>
    ''' Designer Editor for column DDRef
    ''' </summary>
    <Core.VSEditor("tblDebtor", "DDRef", MaxLength:=50)>
    Public ReadOnly Property Debtor_DDRef() As String
        Get
            ' Design mode returns a non-empty placeholder string, so Debtor_DDRef_Visible keeps
            ' the field shown in Entry mode while the form is being designed.
            If Bootstrapper.isDesignMode Then Return "(DDRef Value)"
            Dim obj As LKDebtorViewModel = Me.Debtor_DebtorLK
            ' For a String property Nothing stays a null reference rather than becoming an empty
            ' string, so bindings and callers reading Debtor_DDRef must allow for it.
            If obj Is Nothing Then Return Nothing
            Return obj.DDRef
        End Get
    End Property
    ''' <summary>
    ''' Form prompt; user can override label with UserGetLabelDsc method (only).
    ''' </summary>
    Public ReadOnly Property Debtor_DDRef_Label() As String
        Get
            Dim v As String = ""
            ' Same two-step caption rule as the amount: a user override when the hook returns
            ' True, otherwise the resource text keyed by DDRef.
            If Not Me.UserGetLabelDsc("Debtor_DDRef", v) Then
                v = EnsembleViewModel.GetTextString("DDRef", "DDRef")
            End If
            Return v
        End Get
    End Property
    Public ReadOnly Property Debtor_DDRef_Visible() As Boolean
        Get
            ' The hook is keyed by the property name Debtor_DDRef, not the bare column name used
            ' for the caption resource, so overrides must use this exact name.
            Select Case UserCodeCheckVisibility("Debtor_DDRef")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    Select Case ViewMode
                        Case Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Entry
                            ' VB's string = operator treats Nothing as equal to an empty string.
                            ' This test therefore hides the field both when the reference is blank
                            ' and when no debtor is linked.
                            If Debtor_DDRef = "" Then Return False
                            Return True
                        Case Else
                            ' Outside Entry mode the reference is shown even when blank.
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
#End Region ' " Debtor_DDRef "

#Region " Debtor_DDStartDate "
    ''' <summary>
    ''' Designer Editor for column DDStartDate
    ''' </summary>
    <Core.VSEditor("tblDebtor", "DDStartDate")>
    Public ReadOnly Property Debtor_DDStartDate() As Date?
        Get
            ' The placeholder is built by CDate from a text literal, which parses using the
            ' current culture. It is only ever returned in design mode, so it gives the designer a
            ' date with a value.
            If Bootstrapper.isDesignMode Then Return CDate("01-Jan-2000")
            Dim obj As LKDebtorViewModel = Me.Debtor_DebtorLK
            ' For Date? the Nothing return is a truly empty nullable, unlike the Decimal and
            ' Boolean getters. A missing debtor is therefore distinguishable from any stored date.
            If obj Is Nothing Then Return Nothing
            Return obj.DDStartDate
        End Get
    End Property
    Public ReadOnly Property Debtor_DDStartDate_Formatted() As String
        Get
            Dim v As String = ""
            ' When the hook declines, v stays as the empty string unless a date is present, so the
            ' default text for a missing date is blank.
            If Not Me.UserGetFormattedValue("Debtor_DDStartDate", v) Then
                If Debtor_DDStartDate.HasValue Then
                    ' Formatting uses CurrentUICulture rather than the CurrentCulture used for the
                    ' amount, so month abbreviations follow the interface language. The pattern
                    ' gives a two-digit day, an abbreviated month and a two-digit year; for
                    ' example, day 7 prints as 07.
                    v = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Debtor_DDStartDate)
                End If
            End If
            Return v
        End Get
    End Property
    ''' <summary>
    ''' Form prompt; user can override label with UserGetLabelDsc method (only).
    ''' </summary>
    Public ReadOnly Property Debtor_DDStartDate_Label() As String
        Get
            Dim v As String = ""
            If Not Me.UserGetLabelDsc("Debtor_DDStartDate", v) Then
                ' The default caption differs from the key only by the inserted space, so the
                ' resource lookup controls the wording whenever it has an entry for DDStartDate.
                v = EnsembleViewModel.GetTextString("DDStartDate", "DDStart Date")
            End If
            Return v
        End Get
    End Property
    Public ReadOnly Property Debtor_DDStartDate_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_DDStartDate")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    Select Case ViewMode
                        Case Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Entry
                            ' A date counts as empty only when the nullable has no value. Any
                            ' stored date shows the field in Entry mode.
                            If Not Debtor_DDStartDate.HasValue Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
#End Region ' " Debtor_DDStartDate "

#Region " Debtor_GiftAidAgreementDate "
    ''' <summary>
    ''' Designer Editor for column GiftAidAgreementDate
    ''' </summary>
    <Core.VSEditor("tblDebtor", "GiftAidAgreementDate")>
    Public ReadOnly Property Debtor_GiftAidAgreementDate() As Date?
        Get
            ' Same design-mode placeholder approach as Debtor_DDStartDate, giving the nullable a
            ' value so the date displays and the field stays visible while designing.
            If Bootstrapper.isDesignMode Then Return CDate("01-Jan-2000")
            Dim obj As LKDebtorViewModel = Me.Debtor_DebtorLK
            ' A missing debtor gives an empty Date?, which the formatted getter turns into blank
            ' text and the Entry-mode visibility rule turns into a hidden field.
            If obj Is Nothing Then Return Nothing
            Return obj.GiftAidAgreementDate
        End Get
    End Property
    Public ReadOnly Property Debtor_GiftAidAgreementDate_Formatted() As String
        Get
            Dim v As String = ""
            ' The hook receives Debtor_GiftAidAgreementDate as its key. Returning True there
            ' replaces the default date text entirely, including for a missing date.
            If Not Me.UserGetFormattedValue("Debtor_GiftAidAgreementDate", v) Then
                If Debtor_GiftAidAgreementDate.HasValue Then
                    ' Same culture and pattern as Debtor_DDStartDate_Formatted, so the two dates
                    ' render in the same style on a form.
                    v = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Debtor_GiftAidAgreementDate)
                End If
            End If
            Return v
        End Get
    End Property
    ''' <summary>
    ''' Form prompt; user can override label with UserGetLabelDsc method (only).
    ''' </summary>
    Public ReadOnly Property Debtor_GiftAidAgreementDate_Label() As String
        Get
            Dim v As String = ""
            If Not Me.UserGetLabelDsc("Debtor_GiftAidAgreementDate", v) Then
                v = EnsembleViewModel.GetTextString("GiftAidAgreementDate", "Gift Aid Agreement Date")
            End If
            Return v
        End Get
    End Property
    Public ReadOnly Property Debtor_GiftAidAgreementDate_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_GiftAidAgreementDate")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    Select Case ViewMode
                        Case Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Entry
                            ' Hidden in Entry mode only when the agreement date has no value;
                            ' every other mode shows it, even when empty.
                            If Not Debtor_GiftAidAgreementDate.HasValue Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
#End Region ' " Debtor_GiftAidAgreementDate "

#Region " Debtor_ContactName "
    ''' <summary>
    ''' Designer Editor for column ContactName
    ''' </summary>
    <Core.VSEditor("tblContact", "ContactName", MaxLength:=100)>
    Public ReadOnly Property Debtor_ContactName() As String
        Get
            ' The placeholder is non-empty, so the Entry-mode blank test in
            ' Debtor_ContactName_Visible passes while designing.
            If Bootstrapper.isDesignMode Then Return "(ContactName Value)"
            Dim obj As LKDebtorViewModel = Me.Debtor_DebtorLK
            If obj Is Nothing Then Return Nothing
            ' Although the attribute names tblContact rather than tblDebtor, the value is read
            ' from the same LKDebtorViewModel as the debtor fields above.
            Return obj.ContactName
        End Get
    End Property
    ''' <summary>
    ''' Form prompt; user can override label with UserGetLabelDsc method (only).
    ''' </summary>
    Public ReadOnly Property Debtor_ContactName_Label() As String
        Get
            Dim v As String = ""
            If Not Me.UserGetLabelDsc("Debtor_ContactName", v) Then
                ' Caption falls back to the resource keyed ContactName, with the spaced default
                ' text passed alongside.
                v = EnsembleViewModel.GetTextString("ContactName", "Contact Name")
            End If
            Return v
        End Get
    End Property
    Public ReadOnly Property Debtor_ContactName_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_ContactName")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    Select Case ViewMode
                        Case Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Entry
                            ' A blank or missing contact name hides the field in Entry mode, by
                            ' the same rule as Debtor_DDRef under which Nothing equals an empty
                            ' string.
                            If Debtor_ContactName = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
#End Region ' " Debtor_ContactName "

#Region " Debtor_Individual "
    ''' <summary>
    ''' Designer Editor for column Individual
    ''' </summary>
    <Core.VSEditor("tblContact", "Individual")>
    Public ReadOnly Property Debtor_Individual() As Boolean
        Get
            ' Design mode returns False here. Debtor_Individual_Visible never reads the value, so
            ' this placeholder has no effect on visibility.
            If Bootstrapper.isDesignMode Then Return False
            Dim obj As LKDebtorViewModel = Me.Debtor_DebtorLK
            ' Nothing converts to False for a Boolean, so a missing debtor cannot be told apart
            ' from a debtor whose flag is off.
            If obj Is Nothing Then Return Nothing
            Return obj.Individual
        End Get
    End Property
    ''' <summary>
    ''' Form prompt; user can override label with UserGetLabelDsc method (only).
    ''' </summary>
    Public ReadOnly Property Debtor_Individual_Label() As String
        Get
            Dim v As String = ""
            If Not Me.UserGetLabelDsc("Debtor_Individual", v) Then
                v = EnsembleViewModel.GetTextString("Individual", "Individual")
            End If
            Return v
        End Get
    End Property
    Public ReadOnly Property Debtor_Individual_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_Individual")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    Select Case ViewMode
                        Case Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Entry
                            ' Both ViewMode branches return True because a Boolean has no empty
                            ' state. Under UseDefault the field is therefore always shown, in
                            ' Entry mode as in any other.
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            ' As elsewhere, only an unhandled CheckVisibilityEnum value from the hook reaches this
            ' line and hides the field.
            Return False
        End Get
    End Property
#End Region ' " Debtor_Individual "

#Region " Debtor_ContactCategory "
    ''' <summary>
    ''' Designer Editor for column ContactCategory
    ''' </summary>
    <Core.VSEditor("tblContact", "ContactCategory")>
    Public ReadOnly Property Debtor_ContactCategory() As Integer
        Get
            ' Design mode returns 1, a non-zero value, so the field stays visible in Entry mode
            ' while designing.
            If Bootstrapper.isDesignMode Then Return 1
            Dim obj As LKDebtorViewModel = Me.Debtor_DebtorLK
            ' Nothing becomes 0 for an Integer, so a missing debtor reads as category 0.
            If obj Is Nothing Then Return Nothing
            Return obj.ContactCategory
        End Get
    End Property
    ''' <summary>
    ''' Form prompt; user can override label with UserGetLabelDsc method (only).
    ''' </summary>
    Public ReadOnly Property Debtor_ContactCategory_Label() As String
        Get
            Dim v As String = ""
            If Not Me.UserGetLabelDsc("Debtor_ContactCategory", v) Then
                v = EnsembleViewModel.GetTextString("ContactCategory", "Contact Category")
            End If
            Return v
        End Get
    End Property
    Public ReadOnly Property Debtor_ContactCategory_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_ContactCategory")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    Select Case ViewMode
                        Case Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Entry
                            ' In Entry mode 0 is treated as no category and hides the field, which
                            ' also covers a missing debtor. Any other number, negative ones
                            ' included, shows the field.
                            If Debtor_ContactCategory = 0 Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
#End Region ' " Debtor_ContactCategory "

#Region " Debtor_Title "
    ''' <summary>
    ''' Designer Editor for column Title
    ''' </summary>
    <Core.VSEditor("tblContact", "Title", MaxLength:=10)>
    Public ReadOnly Property Debtor_Title() As String
        Get
            ' Placeholder text keeps the field visible at design time through the Entry-mode blank
            ' check.
            If Bootstrapper.isDesignMode Then Return "(Title Value)"
            Dim obj As LKDebtorViewModel = Me.Debtor_DebtorLK
            If obj Is Nothing Then Return Nothing
            ' Returned as stored on the linked debtor; this getter does not trim or pad the text.
            Return obj.Title
        End Get
    End Property
    ''' <summary>
    ''' Form prompt; user can override label with UserGetLabelDsc method (only).
    ''' </summary>
    Public ReadOnly Property Debtor_Title_Label() As String
        Get
            Dim v As String = ""
            If Not Me.UserGetLabelDsc("Debtor_Title", v) Then
                v = EnsembleViewModel.GetTextString("Title", "Title")
            End If
            Return v
        End Get
    End Property
    Public ReadOnly Property Debtor_Title_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_Title")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    Select Case ViewMode
                        Case Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Entry
                            ' Only a blank or missing title is hidden. A whitespace-only title
                            ' such as a single space is not equal to an empty string under VB
                            ' comparison, so it still shows.
                            If Debtor_Title = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
#End Region ' " Debtor_Title "

#Region " Debtor_FirstName "
    ''' <summary>
    ''' Designer Editor for column FirstName
    ''' </summary>
    <Core.VSEditor("tblContact", "FirstName", MaxLength:=30)>
    Public ReadOnly Property Debtor_FirstName() As String
        Get
            If Bootstrapper.isDesignMode Then Return "(FirstName Value)"
            ' Each debtor field repeats the fetch-into-a-local pattern, so one null check guards
            ' the single member access that follows.
            Dim obj As LKDebtorViewModel = Me.Debtor_DebtorLK
            If obj Is Nothing Then Return Nothing
            Return obj.FirstName
        End Get
    End Property
    ''' <summary>
    ''' Form prompt; user can override label with UserGetLabelDsc method (only).
    ''' </summary>
    Public ReadOnly Property Debtor_FirstName_Label() As String
        Get
            Dim v As String = ""
            If Not Me.UserGetLabelDsc("Debtor_FirstName", v) Then
                ' The resource key FirstName is shared by name with any other view model that uses
                ' the same key, so changing that resource entry affects them all.
                v = EnsembleViewModel.GetTextString("FirstName", "First Name")
            End If
            Return v
        End Get
    End Property
    Public ReadOnly Property Debtor_FirstName_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_FirstName")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    Select Case ViewMode
                        Case Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Entry
                            ' The value getter runs again here rather than being cached. In design
                            ' mode it returns the placeholder, which keeps the field visible.
                            If Debtor_FirstName = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
#End Region ' " Debtor_FirstName "

#Region " Debtor_LastName "
    ''' <summary>
    ''' Designer Editor for column LastName
    ''' </summary>
    <Core.VSEditor("tblContact", "LastName", MaxLength:=30)>
    Public ReadOnly Property Debtor_LastName() As String
        Get
            If Bootstrapper.isDesignMode Then Return "(LastName Value)"
            Dim obj As LKDebtorViewModel = Me.Debtor_DebtorLK
            If obj Is Nothing Then Return Nothing
            ' With no linked debtor this returns Nothing, which the Entry-mode test below treats
            ' as blank.
            Return obj.LastName
        End Get
    End Property
    ''' <summary>
    ''' Form prompt; user can override label with UserGetLabelDsc method (only).
    ''' </summary>
    Public ReadOnly Property Debtor_LastName_Label() As String
        Get
            Dim v As String = ""
            If Not Me.UserGetLabelDsc("Debtor_LastName", v) Then
                v = EnsembleViewModel.GetTextString("LastName", "Last Name")
            End If
            Return v
        End Get
    End Property
    Public ReadOnly Property Debtor_LastName_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_LastName")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    Select Case ViewMode
                        Case Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Entry
                            ' Because each visibility getter re-reads its value, the result
                            ' reflects the linked debtor current at the moment of binding.
                            If Debtor_LastName = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
#End Region ' " Debtor_LastName "

#Region " Debtor_AddressLine1 "
    ''' <summary>
    ''' Designer Editor for column AddressLine1
    ''' </summary>
    <Core.VSEditor("tblContact", "AddressLine1", MaxLength:=50)>
    Public ReadOnly Property Debtor_AddressLine1() As String
        Get
            If Bootstrapper.isDesignMode Then Return "(AddressLine1 Value)"
            Dim obj As LKDebtorViewModel = Me.Debtor_DebtorLK
            If obj Is Nothing Then Return Nothing
            ' Mirrors the other tblContact fields: placeholder in design mode, Nothing when no
            ' debtor is linked, otherwise the debtor's value.
            Return obj.AddressLine1
        End Get
    End Property
    ''' <summary>
    ''' Form prompt; user can override label with UserGetLabelDsc method (only).
    ''' </summary>
    Public ReadOnly Property Debtor_AddressLine1_Label() As String
        Get
            Dim v As String = ""
            If Not Me.UserGetLabelDsc("Debtor_AddressLine1", v) Then
                v = EnsembleViewModel.GetTextString("AddressLine1", "Address Line 1")
            End If
            Return v
        End Get
    End Property
    Public ReadOnly Property Debtor_AddressLine1_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_AddressLine1")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    Select Case ViewMode
                        Case Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Entry
                            ' Address lines are judged independently, so a blank first line is
                            ' hidden even when the second line has text.
                            If Debtor_AddressLine1 = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
#End Region ' " Debtor_AddressLine1 "

#Region " Debtor_AddressLine2 "
    ''' <summary>
    ''' Designer Editor for column AddressLine2
    ''' </summary>
    <Core.VSEditor("tblContact", "AddressLine2", MaxLength:=50)>
    Public ReadOnly Property Debtor_AddressLine2() As String
        Get
            If Bootstrapper.isDesignMode Then Return "(AddressLine2 Value)"
            Dim obj As LKDebtorViewModel = Me.Debtor_DebtorLK
            If obj Is Nothing Then Return Nothing
            ' Read straight from the linked debtor; a debtor without a second address line gives
            ' whatever that model stores, which may be blank or Nothing.
            Return obj.AddressLine2
        End Get
    End Property
    ''' <summary>
    ''' Form prompt; user can override label with UserGetLabelDsc method (only).
    ''' </summary>
    Public ReadOnly Property Debtor_AddressLine2_Label() As String
        Get
            Dim v As String = ""
            If Not Me.UserGetLabelDsc("Debtor_AddressLine2", v) Then
                v = EnsembleViewModel.GetTextString("AddressLine2", "Address Line 2")
            End If
            Return v
        End Get
    End Property
    Public ReadOnly Property Debtor_AddressLine2_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_AddressLine2")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    Select Case ViewMode
                        Case Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Entry
                            ' A blank second line hides only itself in Entry mode and leaves
                            ' Debtor_AddressLine1 unaffected.
                            If Debtor_AddressLine2 = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
#End Region ' " Debtor_AddressLine2 "

#Region " Debtor_Town "
    ''' <summary>
    ''' Designer Editor for column Town
    ''' </summary>
    <Core.VSEditor("tblContact", "Town", MaxLength:=50)>
    Public ReadOnly Property Debtor_Town() As String
        Get
            If Bootstrapper.isDesignMode Then Return "(Town Value)"
            Dim obj As LKDebtorViewModel = Me.Debtor_DebtorLK
            If obj Is Nothing Then Return Nothing
            ' With no debtor linked the town is Nothing, which the Entry-mode rule treats as
            ' blank.
            Return obj.Town
        End Get
    End Property
    ''' <summary>
    ''' Form prompt; user can override label with UserGetLabelDsc method (only).
    ''' </summary>
    Public ReadOnly Property Debtor_Town_Label() As String
        Get
            Dim v As String = ""
            If Not Me.UserGetLabelDsc("Debtor_Town", v) Then
                v = EnsembleViewModel.GetTextString("Town", "Town")
            End If
            Return v
        End Get
    End Property
    Public ReadOnly Property Debtor_Town_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_Town")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    Select Case ViewMode
                        Case Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Entry
                            ' Town follows the shared rule: hidden in Entry mode when blank or
                            ' missing, shown in every other mode.
                            If Debtor_Town = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
#End Region ' " Debtor_Town "

#Region " Debtor_County "
    ''' <summary>
    ''' Designer Editor for column County
    ''' </summary>
    <Core.VSEditor("tblContact", "County", MaxLength:=50)>
    Public ReadOnly Property Debtor_County() As String
        Get
            If Bootstrapper.isDesignMode Then Return "(County Value)"
            Dim obj As LKDebtorViewModel = Me.Debtor_DebtorLK
            If obj Is Nothing Then Return Nothing
            ' The value passes through unchanged from the linked debtor.
            Return obj.County
        End Get
    End Property
    ''' <summary>
    ''' Form prompt; user can override label with UserGetLabelDsc method (only).
    ''' </summary>
    Public ReadOnly Property Debtor_County_Label() As String
        Get
            Dim v As String = ""
            If Not Me.UserGetLabelDsc("Debtor_County", v) Then
                v = EnsembleViewModel.GetTextString("County", "County")
            End If
            Return v
        End Get
    End Property
    Public ReadOnly Property Debtor_County_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_County")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    Select Case ViewMode
                        Case Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Entry
                            ' County is often blank, and in Entry mode that hides the field unless
                            ' the hook returns Show.
                            If Debtor_County = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
#End Region ' " Debtor_County "

#Region " Debtor_PostCode "
    ''' <summary>
    ''' Designer Editor for column PostCode
    ''' </summary>
    <Core.VSEditor("tblContact", "PostCode", MaxLength:=10)>
    Public ReadOnly Property Debtor_PostCode() As String
        Get
            If Bootstrapper.isDesignMode Then Return "(PostCode Value)"
            Dim obj As LKDebtorViewModel = Me.Debtor_DebtorLK
            If obj Is Nothing Then Return Nothing
            ' Postcode text is returned as stored, with no reformatting or spacing applied here.
            Return obj.PostCode
        End Get
    End Property
    ''' <summary>
    ''' Form prompt; user can override label with UserGetLabelDsc method (only).
    ''' </summary>
    Public ReadOnly Property Debtor_PostCode_Label() As String
        Get
            Dim v As String = ""
            If Not Me.UserGetLabelDsc("Debtor_PostCode", v) Then
                v = EnsembleViewModel.GetTextString("PostCode", "Post Code")
            End If
            Return v
        End Get
    End Property
    Public ReadOnly Property Debtor_PostCode_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_PostCode")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    Select Case ViewMode
                        Case Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Entry
                            ' The Entry-mode test is an exact comparison with an empty string, so
                            ' any non-empty postcode, however short, keeps the field visible.
                            If Debtor_PostCode = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
#End Region ' " Debtor_PostCode "

#Region " Debtor_Email "
    ''' <summary>
    ''' Designer Editor for column Email
    ''' </summary>
    <Core.VSEditor("tblContact", "Email", MaxLength:=100)>
    Public ReadOnly Property Debtor_Email() As String
        Get
            If Bootstrapper.isDesignMode Then Return "(Email Value)"
            Dim obj As LKDebtorViewModel = Me.Debtor_DebtorLK
            If obj Is Nothing Then Return Nothing
            ' The address is passed through as stored; this getter does not validate or trim it.
            Return obj.Email
        End Get
    End Property
    ''' <summary>
    ''' Form prompt; user can override label with UserGetLabelDsc method (only).
    ''' </summary>
    Public ReadOnly Property Debtor_Email_Label() As String
        Get
            Dim v As String = ""
            If Not Me.UserGetLabelDsc("Debtor_Email", v) Then
                v = EnsembleViewModel.GetTextString("Email", "Email")
            End If
            Return v
        End Get
    End Property
    Public ReadOnly Property Debtor_Email_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_Email")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    Select Case ViewMode
                        Case Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Entry
                            ' Hidden in Entry mode only when blank or missing; any text, valid or
                            ' not, shows the field.
                            If Debtor_Email = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
#End Region ' " Debtor_Email "

#Region " Debtor_Mobile1 "
    ''' <summary>
    ''' Designer Editor for column Mobile1
    ''' </summary>
    <Core.VSEditor("tblContact", "Mobile1", MaxLength:=20)>
    Public ReadOnly Property Debtor_Mobile1() As String
        Get
            If Bootstrapper.isDesignMode Then Return "(Mobile1 Value)"
            Dim obj As LKDebtorViewModel = Me.Debtor_DebtorLK
            If obj Is Nothing Then Return Nothing
            ' The number is passed through as stored text, not parsed.
            Return obj.Mobile1
        End Get
    End Property
    ''' <summary>
    ''' Form prompt; user can override label with UserGetLabelDsc method (only).
    ''' </summary>
    Public ReadOnly Property Debtor_Mobile1_Label() As String
        Get
            Dim v As String = ""
            If Not Me.UserGetLabelDsc("Debtor_Mobile1", v) Then
                v = EnsembleViewModel.GetTextString("Mobile1", "Mobile 1")
            End If
            Return v
        End Get
    End Property
    Public ReadOnly Property Debtor_Mobile1_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_Mobile1")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    Select Case ViewMode
                        Case Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Entry
                            ' A blank mobile number hides only this field in Entry mode; the
                            ' landline field below is judged separately.
                            If Debtor_Mobile1 = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
#End Region ' " Debtor_Mobile1 "

#Region " Debtor_LandLine1 "
    ''' <summary>
    ''' Designer Editor for column LandLine1
    ''' </summary>
    <Core.VSEditor("tblContact", "LandLine1", MaxLength:=20)>
    Public ReadOnly Property Debtor_LandLine1() As String
        Get
            If Bootstrapper.isDesignMode Then Return "(LandLine1 Value)"
            Dim obj As LKDebtorViewModel = Me.Debtor_DebtorLK
            If obj Is Nothing Then Return Nothing
            ' Same pass-through as Debtor_Mobile1, from the same linked debtor instance fetched on
            ' this read.
            Return obj.LandLine1
        End Get
    End Property
    ''' <summary>
    ''' Form prompt; user can override label with UserGetLabelDsc method (only).
    ''' </summary>
    Public ReadOnly Property Debtor_LandLine1_Label() As String
        Get
            Dim v As String = ""
            If Not Me.UserGetLabelDsc("Debtor_LandLine1", v) Then
                v = EnsembleViewModel.GetTextString("LandLine1", "Land Line 1")
            End If
            Return v
        End Get
    End Property
    Public ReadOnly Property Debtor_LandLine1_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_LandLine1")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    Select Case ViewMode
                        Case Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Entry
                            ' Landline follows the shared blank-hides rule in Entry mode.
                            If Debtor_LandLine1 = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
#End Region ' " Debtor_LandLine1 "

#Region " Debtor_ZendevioContactID "
    ''' <summary>
    ''' Designer Editor for column ZendevioContactID
    ''' </summary>
    <Core.VSEditor("tblContact", "ZendevioContactID")>
    Public ReadOnly Property Debtor_ZendevioContactID() As Guid?
        Get
            ' Design mode returns a Guid parsed from a fixed literal. Because the Guid? then has a
            ' value, Debtor_ZendevioContactID_Visible shows the field at design time.
            If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim obj As LKDebtorViewModel = Me.Debtor_DebtorLK
            ' Nothing here is an empty Guid?, so a missing debtor and a debtor without this ID
            ' both hide the field in Entry mode.
            If obj Is Nothing Then Return Nothing
            Return obj.ZendevioContactID
        End Get
    End Property
    ''' <summary>
    ''' Form prompt; user can override label with UserGetLabelDsc method (only).
    ''' </summary>
    Public ReadOnly Property Debtor_ZendevioContactID_Label() As String
        Get
            Dim v As String = ""
            If Not Me.UserGetLabelDsc("Debtor_ZendevioContactID", v) Then
                v = EnsembleViewModel.GetTextString("ZendevioContactID", "Zendevio Contact ID")
            End If
            Return v
        End Get
    End Property
    Public ReadOnly Property Debtor_ZendevioContactID_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_ZendevioContactID")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    Select Case ViewMode
                        Case Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Entry
                            ' Only HasValue is tested, so any Guid stored in the nullable counts
                            ' as present.
                            If Not Debtor_ZendevioContactID.HasValue Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
#End Region ' " Debtor_ZendevioContactID "

#Region " Debtor_BlockAllCommunication "
    ''' <summary>
    ''' Designer Editor for column BlockAllCommunication
    ''' </summary>
    <Core.VSEditor("tblContact", "BlockAllCommunication")>
    Public ReadOnly Property Debtor_BlockAllCommunication() As Boolean
        Get
            ' Design mode returns False; as with Debtor_Individual, the visibility getter ignores
            ' the value.
            If Bootstrapper.isDesignMode Then Return False
            Dim obj As LKDebtorViewModel = Me.Debtor_DebtorLK
            ' A missing debtor reads as False, the same as a debtor whose communication is not
            ' blocked.
            If obj Is Nothing Then Return Nothing
            Return obj.BlockAllCommunication
        End Get
    End Property
    ''' <summary>
    ''' Form prompt; user can override label with UserGetLabelDsc method (only).
    ''' </summary>
    Public ReadOnly Property Debtor_BlockAllCommunication_Label() As String
        Get
            Dim v As String = ""
            If Not Me.UserGetLabelDsc("Debtor_BlockAllCommunication", v) Then
                v = EnsembleViewModel.GetTextString("BlockAllCommunication", "Block All Communication")
            End If
            Return v
        End Get
    End Property
    Public ReadOnly Property Debtor_BlockAllCommunication_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_BlockAllCommunication")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    Select Case ViewMode
                        Case Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Entry
                            ' Both branches return True, so under UseDefault a False flag is still
                            ' displayed rather than treated as empty.
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
#End Region ' " Debtor_BlockAllCommunication "

#Region " Debtor_Archive "
    ''' <summary>
    ''' Designer Editor for column Archive
    ''' </summary>
    <Core.VSEditor("tblDebtor", "Archive")>
    Public ReadOnly Property Debtor_Archive() As Boolean
        Get
            ' Design mode returns False, matching the other Boolean flags in this region.
            If Bootstrapper.isDesignMode Then Return False
            Dim obj As LKDebtorViewModel = Me.Debtor_DebtorLK
            ' Nothing becomes False, so an unlinked plan reports the debtor as not archived.
            If obj Is Nothing Then Return Nothing
            Return obj.Archive
        End Get
    End Property
    ''' <summary>
    ''' Form prompt; user can override label with UserGetLabelDsc method (only).
    ''' </summary>
    Public ReadOnly Property Debtor_Archive_Label() As String
        Get
            Dim v As String = ""
            ' This region defines only a value getter and a caption getter for Archive, with no
            ' visibility or formatted-text getter. Its caption still goes through the
            ' UserGetLabelDsc hook first.
            If Not Me.UserGetLabelDsc("Debtor_Archive", v) Then
                v = EnsembleViewModel.GetTextString("Archive", "Archive")
            End If
            Return v
        End Get
    End Property
#End Region ' " Debtor_Archive "

#End Region ' " LK Properties "
#End Region ' " LKs "

End Class
