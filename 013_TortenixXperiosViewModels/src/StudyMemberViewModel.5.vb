' Exposes a debtor's contact details and last card payment status to a task panel view as
' read-only bindable properties. Most fields come as a set of three: a value, a caption (_Label)
' and a visibility flag (_Visible). Values are read through the Debtor_DebtorLK lookup with null
' propagation, so a missing debtor gives Nothing for strings and False or 0 for the Boolean and
' Integer fields. In design mode the values are fixed placeholders instead. Captions and
' visibility first ask the user-code hooks UserGetLabelDsc and UserCodeCheckVisibility, keyed by
' the field name, and fall back to a language lookup or a ViewMode rule only when the hook gives
' no answer. No getter stores anything, so each read recomputes from Debtor_DebtorLK, ViewMode and
' the hooks.
Imports Tortenix.Xperios.Client.API
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models.API

Partial Public Class StudyMemberViewModel
    Implements ITaskPanelViewModel

    ''' <summary>
    ''' Turns the one-letter stored payment status into display text. A user-code override wins when
    ''' it reports success; otherwise the letter is mapped, so "S" gives "Successful" and "X" gives
    ''' "Error In Process". To display a new status letter, add a case to the Select below.
    ''' </summary>
    Public ReadOnly Property Debtor_LastCardPaymentStatus_Formatted As String
        Get
            ' Starts empty, but it is only returned when the hook returns True, so its starting
            ' value never reaches the view on the fallback path.
            Dim strValue As String = ""
            ' The hook gets the field name without the _Formatted suffix. When it returns True,
            ' its text replaces the whole mapping below, including for unknown codes.
            If UserGetFormattedValue("Debtor_LastCardPaymentStatus", strValue) Then Return strValue
            Select Case Debtor_LastCardPaymentStatus
                Case "E" : Return "Card Expired"
                Case "F" : Return "Failed"
                Case "P" : Return "Pending"
                Case "S" : Return "Successful"
                Case "X" : Return "Error In Process"
                ' This also catches an empty or Nothing status, because VB compares a Nothing
                ' string as equal to "" and to none of the five letters, so a debtor with no
                ' recorded payment shows blank text.
                Case Else : Return ""
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Resolves the caption with the rule that every _Label property in this file follows. A label
    ''' from UserGetLabelDsc wins when that call returns True; otherwise the language table is
    ''' queried with a key and an English default.
    ''' </summary>
    Public ReadOnly Property Debtor_LastCardPaymentStatus_Label As String
        Get
            Dim strLabel As String = ""
            If UserGetLabelDsc("Debtor_LastCardPaymentStatus", strLabel) Then Return strLabel
            ' The language key drops the Debtor_ prefix that the hook key carries, so this lookup
            ' is by the bare field name.
            Return XperiosLanguage.GetLanguageString("LastCardPaymentStatus", "Last Card Payment Status")
        End Get
    End Property

    ''' <summary>
    ''' Applies the visibility rule most _Visible properties here share. An explicit Hide or Show
    ''' from the hook decides outright. With Notspecified, the ReadDefault view hides the field when
    ''' its value is empty, and any other ViewMode always shows it. Any further enum value hides the
    ''' field.
    ''' </summary>
    Public ReadOnly Property Debtor_LastCardPaymentStatus_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_LastCardPaymentStatus")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.ReadDefault Then
                        ' Nothing <> "" is False under VB string comparison, so either no debtor
                        ' or no recorded status hides the field in the read view, and a status
                        ' such as "P" shows it.
                        Return Debtor_LastCardPaymentStatus <> ""
                    Else
                        Return True
                    End If
                ' Enum members other than the three handled above fall here and hide the field
                ' rather than show it.
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the element for status code "E". Unlike the main status field, Notspecified
    ''' shows it in every ViewMode, including ReadDefault. It never compares against
    ''' Debtor_LastCardPaymentStatus, so without a hook answer all five status elements report
    ''' visible together.
    ''' </summary>
    Public ReadOnly Property Debtor_LastCardPaymentStatus_CardExpired_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_LastCardPaymentStatus_CardExpired")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Same rule as the card-expired element, keyed on the Failed hook name. With no hook answer it
    ''' returns True whatever the current status or ViewMode.
    ''' </summary>
    Public ReadOnly Property Debtor_LastCardPaymentStatus_Failed_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_LastCardPaymentStatus_Failed")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Pending element; only an explicit Hide from the hook, or an unhandled enum value, makes this
    ''' False.
    ''' </summary>
    Public ReadOnly Property Debtor_LastCardPaymentStatus_Pending_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_LastCardPaymentStatus_Pending")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Successful element; same rule, so it is not tied to Debtor_LastCardPaymentStatus actually
    ''' being "S".
    ''' </summary>
    Public ReadOnly Property Debtor_LastCardPaymentStatus_Successful_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_LastCardPaymentStatus_Successful")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Error-in-process element for code "X", under the same hook-first rule as its four siblings.
    ''' </summary>
    Public ReadOnly Property Debtor_LastCardPaymentStatus_ErrorInProcess_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_LastCardPaymentStatus_ErrorInProcess")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Reads the contact name from the debtor lookup. The ?. operator yields Nothing when no debtor
    ''' is loaded instead of throwing. The VSEditor attribute records the table, the column and a
    ''' MaxLength of 100, but this getter neither trims nor checks the length of what it returns.
    ''' </summary>
    <VSEditor("tblContact", "ContactName", MaxLength:=100)>
    Public ReadOnly Property Debtor_ContactName As String
        Get
            ' Checked before the lookup, so in design mode the property returns a bracketed
            ' placeholder and Debtor_DebtorLK is never evaluated.
            If Bootstrapper.IsDesignMode Then Return "(ContactName Value)"
            Return Debtor_DebtorLK?.ContactName
        End Get
    End Property
    Public ReadOnly Property Debtor_ContactName_Label As String
        Get
            Dim strLabel As String = ""
            If UserGetLabelDsc("Debtor_ContactName", strLabel) Then Return strLabel
            ' Falls back to the language key "ContactName" with the English default "Contact Name"
            ' when no user-code label applies.
            Return XperiosLanguage.GetLanguageString("ContactName", "Contact Name")
        End Get
    End Property
    Public ReadOnly Property Debtor_ContactName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_ContactName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.ReadDefault Then
                        ' Hidden in the read view when the name is Nothing or an empty string;
                        ' shown in other modes even when blank, so an empty value can still be
                        ' seen.
                        Return Debtor_ContactName <> ""
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The flag comes from the debtor lookup; note how a missing debtor is reported.
    ''' </summary>
    <VSEditor("tblContact", "Individual")>
    Public ReadOnly Property Debtor_Individual As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            ' The ?. lookup yields a nullable Boolean, which If(…, False) collapses, so the view
            ' cannot tell a missing debtor from one marked as not an individual.
            Return If(Debtor_DebtorLK?.Individual, False)
        End Get
    End Property
    Public ReadOnly Property Debtor_Individual_Label As String
        Get
            Dim strLabel As String = ""
            If UserGetLabelDsc("Debtor_Individual", strLabel) Then Return strLabel
            Return XperiosLanguage.GetLanguageString("Individual", "Individual")
        End Get
    End Property
    ''' <summary>
    ''' Caption and visibility for the Individual flag follow the shared rules, except that there is
    ''' no emptiness test.
    ''' </summary>
    Public ReadOnly Property Debtor_Individual_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_Individual")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                ' A Boolean has no empty value to test, so with no hook answer the flag is shown
                ' in every ViewMode, and False is displayed rather than hidden.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The category is an Integer with a default of 0 when there is no debtor.
    ''' </summary>
    <VSEditor("tblContact", "ContactCategory")>
    Public ReadOnly Property Debtor_ContactCategory As Integer
        Get
            ' Design mode returns 1, a non-zero value, so the ReadDefault rule below keeps the
            ' field visible in the designer.
            If Bootstrapper.IsDesignMode Then Return 1
            ' A missing debtor coalesces to 0, the same value the visibility check treats as no
            ' category.
            Return If(Debtor_DebtorLK?.ContactCategory, 0)
        End Get
    End Property
    Public ReadOnly Property Debtor_ContactCategory_Label As String
        Get
            Dim strLabel As String = ""
            If UserGetLabelDsc("Debtor_ContactCategory", strLabel) Then Return strLabel
            Return XperiosLanguage.GetLanguageString("ContactCategory", "Contact Category")
        End Get
    End Property
    Public ReadOnly Property Debtor_ContactCategory_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_ContactCategory")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.ReadDefault Then
                        ' Zero counts as empty: a missing debtor or an unset category gives 0 and
                        ' hides the field in the read view, while a category of 3, for example,
                        ' shows it.
                        Return ((Debtor_ContactCategory <> 0))
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

    <VSEditor("tblContact", "Title", MaxLength:=10)>
    Public ReadOnly Property Debtor_Title As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Title Value)"
            ' Same pattern as ContactName: the title from the debtor lookup, or Nothing when no
            ' debtor is loaded, with a MaxLength of 10 recorded only in the attribute.
            Return Debtor_DebtorLK?.Title
        End Get
    End Property
    Public ReadOnly Property Debtor_Title_Label As String
        Get
            Dim strLabel As String = ""
            If UserGetLabelDsc("Debtor_Title", strLabel) Then Return strLabel
            Return XperiosLanguage.GetLanguageString("Title", "Title")
        End Get
    End Property
    Public ReadOnly Property Debtor_Title_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_Title")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.ReadDefault Then
                        ' A Nothing or empty title hides the field only in ReadDefault; other
                        ' modes show it so it can be seen.
                        Return Debtor_Title <> ""
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

    <VSEditor("tblContact", "FirstName", MaxLength:=30)>
    Public ReadOnly Property Debtor_FirstName As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(FirstName Value)"
            ' Returns Nothing with no debtor, which the visibility check below treats as empty.
            Return Debtor_DebtorLK?.FirstName
        End Get
    End Property
    Public ReadOnly Property Debtor_FirstName_Label As String
        Get
            Dim strLabel As String = ""
            If UserGetLabelDsc("Debtor_FirstName", strLabel) Then Return strLabel
            Return XperiosLanguage.GetLanguageString("FirstName", "First Name")
        End Get
    End Property
    Public ReadOnly Property Debtor_FirstName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_FirstName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.ReadDefault Then
                        ' As with the other text fields, the read view drops a blank first name
                        ' instead of showing an empty row.
                        Return Debtor_FirstName <> ""
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

    <VSEditor("tblContact", "LastName", MaxLength:=30)>
    Public ReadOnly Property Debtor_LastName As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(LastName Value)"
            ' Last name from the debtor lookup; the attribute's MaxLength of 30 is not enforced
            ' here.
            Return Debtor_DebtorLK?.LastName
        End Get
    End Property
    Public ReadOnly Property Debtor_LastName_Label As String
        Get
            Dim strLabel As String = ""
            If UserGetLabelDsc("Debtor_LastName", strLabel) Then Return strLabel
            Return XperiosLanguage.GetLanguageString("LastName", "Last Name")
        End Get
    End Property
    Public ReadOnly Property Debtor_LastName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_LastName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.ReadDefault Then
                        ' Hidden in ReadDefault when Nothing or empty, shown in any other mode.
                        Return Debtor_LastName <> ""
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

    <VSEditor("tblContact", "AddressLine1", MaxLength:=50)>
    Public ReadOnly Property Debtor_AddressLine1 As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(AddressLine1 Value)"
            ' Address lines are separate fields, so each one is shown or hidden on its own.
            Return Debtor_DebtorLK?.AddressLine1
        End Get
    End Property
    Public ReadOnly Property Debtor_AddressLine1_Label As String
        Get
            Dim strLabel As String = ""
            If UserGetLabelDsc("Debtor_AddressLine1", strLabel) Then Return strLabel
            Return XperiosLanguage.GetLanguageString("AddressLine1", "Address Line 1")
        End Get
    End Property
    Public ReadOnly Property Debtor_AddressLine1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_AddressLine1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.ReadDefault Then
                        ' An empty first address line hides only this field; AddressLine2 and the
                        ' others decide for themselves.
                        Return Debtor_AddressLine1 <> ""
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

    <VSEditor("tblContact", "AddressLine2", MaxLength:=50)>
    Public ReadOnly Property Debtor_AddressLine2 As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(AddressLine2 Value)"
            ' Second address line, read like the first, and Nothing when no debtor is loaded.
            Return Debtor_DebtorLK?.AddressLine2
        End Get
    End Property
    Public ReadOnly Property Debtor_AddressLine2_Label As String
        Get
            Dim strLabel As String = ""
            If UserGetLabelDsc("Debtor_AddressLine2", strLabel) Then Return strLabel
            Return XperiosLanguage.GetLanguageString("AddressLine2", "Address Line 2")
        End Get
    End Property
    Public ReadOnly Property Debtor_AddressLine2_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_AddressLine2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.ReadDefault Then
                        ' Commonly blank, so in the read view this field often drops out while
                        ' AddressLine1 remains.
                        Return Debtor_AddressLine2 <> ""
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

    <VSEditor("tblContact", "Town", MaxLength:=50)>
    Public ReadOnly Property Debtor_Town As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Town Value)"
            ' Town from the debtor lookup, under the same design-mode placeholder rule as the
            ' other text fields.
            Return Debtor_DebtorLK?.Town
        End Get
    End Property
    Public ReadOnly Property Debtor_Town_Label As String
        Get
            Dim strLabel As String = ""
            If UserGetLabelDsc("Debtor_Town", strLabel) Then Return strLabel
            Return XperiosLanguage.GetLanguageString("Town", "Town")
        End Get
    End Property
    Public ReadOnly Property Debtor_Town_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_Town")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.ReadDefault Then
                        ' Hidden in ReadDefault when Nothing or empty.
                        Return Debtor_Town <> ""
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

    <VSEditor("tblContact", "County", MaxLength:=50)>
    Public ReadOnly Property Debtor_County As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(County Value)"
            ' County value; Nothing when there is no debtor.
            Return Debtor_DebtorLK?.County
        End Get
    End Property
    Public ReadOnly Property Debtor_County_Label As String
        Get
            Dim strLabel As String = ""
            If UserGetLabelDsc("Debtor_County", strLabel) Then Return strLabel
            Return XperiosLanguage.GetLanguageString("County", "County")
        End Get
    End Property
    Public ReadOnly Property Debtor_County_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_County")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.ReadDefault Then
                        ' Hidden in the read view when blank, shown in any other mode.
                        Return Debtor_County <> ""
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

    <VSEditor("tblContact", "PostCode", MaxLength:=10)>
    Public ReadOnly Property Debtor_PostCode As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(PostCode Value)"
            ' Post code, recorded with a MaxLength of 10 in the attribute; the getter returns the
            ' stored text unchanged.
            Return Debtor_DebtorLK?.PostCode
        End Get
    End Property
    Public ReadOnly Property Debtor_PostCode_Label As String
        Get
            Dim strLabel As String = ""
            If UserGetLabelDsc("Debtor_PostCode", strLabel) Then Return strLabel
            Return XperiosLanguage.GetLanguageString("PostCode", "Post Code")
        End Get
    End Property
    Public ReadOnly Property Debtor_PostCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_PostCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.ReadDefault Then
                        ' Hidden in ReadDefault when Nothing or empty.
                        Return Debtor_PostCode <> ""
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

    <VSEditor("tblContact", "Email", MaxLength:=100)>
    Public ReadOnly Property Debtor_Email As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Email Value)"
            ' General email address, separate from FinanceEmail below; each has its own value,
            ' caption and visibility.
            Return Debtor_DebtorLK?.Email
        End Get
    End Property
    Public ReadOnly Property Debtor_Email_Label As String
        Get
            Dim strLabel As String = ""
            If UserGetLabelDsc("Debtor_Email", strLabel) Then Return strLabel
            Return XperiosLanguage.GetLanguageString("Email", "Email")
        End Get
    End Property
    Public ReadOnly Property Debtor_Email_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_Email")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.ReadDefault Then
                        ' A blank email hides the field in the read view without affecting
                        ' FinanceEmail's visibility.
                        Return Debtor_Email <> ""
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

    <VSEditor("tblContact", "FinanceEmail", MaxLength:=100)>
    Public ReadOnly Property Debtor_FinanceEmail As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(FinanceEmail Value)"
            ' Finance email from the same debtor lookup, Nothing when no debtor is loaded.
            Return Debtor_DebtorLK?.FinanceEmail
        End Get
    End Property
    Public ReadOnly Property Debtor_FinanceEmail_Label As String
        Get
            Dim strLabel As String = ""
            If UserGetLabelDsc("Debtor_FinanceEmail", strLabel) Then Return strLabel
            Return XperiosLanguage.GetLanguageString("FinanceEmail", "Finance Email")
        End Get
    End Property
    Public ReadOnly Property Debtor_FinanceEmail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_FinanceEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.ReadDefault Then
                        ' Hidden in ReadDefault when Nothing or empty, independently of
                        ' Debtor_Email.
                        Return Debtor_FinanceEmail <> ""
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

    <VSEditor("tblContact", "Mobile1", MaxLength:=20)>
    Public ReadOnly Property Debtor_Mobile1 As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Mobile1 Value)"
            ' Mobile number as stored, with no formatting applied, and a MaxLength of 20 recorded
            ' only in the attribute.
            Return Debtor_DebtorLK?.Mobile1
        End Get
    End Property
    Public ReadOnly Property Debtor_Mobile1_Label As String
        Get
            Dim strLabel As String = ""
            If UserGetLabelDsc("Debtor_Mobile1", strLabel) Then Return strLabel
            Return XperiosLanguage.GetLanguageString("Mobile1", "Mobile 1")
        End Get
    End Property
    Public ReadOnly Property Debtor_Mobile1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_Mobile1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.ReadDefault Then
                        ' Hidden in the read view when blank.
                        Return Debtor_Mobile1 <> ""
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

    <VSEditor("tblContact", "LandLine1", MaxLength:=20)>
    Public ReadOnly Property Debtor_LandLine1 As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(LandLine1 Value)"
            ' Landline number as stored, Nothing with no debtor.
            Return Debtor_DebtorLK?.LandLine1
        End Get
    End Property
    Public ReadOnly Property Debtor_LandLine1_Label As String
        Get
            Dim strLabel As String = ""
            If UserGetLabelDsc("Debtor_LandLine1", strLabel) Then Return strLabel
            Return XperiosLanguage.GetLanguageString("LandLine1", "Land Line 1")
        End Get
    End Property
    Public ReadOnly Property Debtor_LandLine1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_LandLine1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.ReadDefault Then
                        ' Hidden in ReadDefault when Nothing or empty.
                        Return Debtor_LandLine1 <> ""
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Kept nullable, unlike the Boolean and Integer fields, so both "no debtor" and "no ID set"
    ''' come through as Nothing rather than as a default value.
    ''' </summary>
    <VSEditor("tblContact", "ZendevioContactID")>
    Public ReadOnly Property Debtor_ZendevioContactID As Nullable(Of Guid)
        Get
            ' Design mode parses a fixed Guid string, which gives a non-null value, so HasValue
            ' below is True in the designer.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return Debtor_DebtorLK?.ZendevioContactID
        End Get
    End Property
    Public ReadOnly Property Debtor_ZendevioContactID_Label As String
        Get
            Dim strLabel As String = ""
            If UserGetLabelDsc("Debtor_ZendevioContactID", strLabel) Then Return strLabel
            Return XperiosLanguage.GetLanguageString("ZendevioContactID", "Zendevio Contact ID")
        End Get
    End Property
    Public ReadOnly Property Debtor_ZendevioContactID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_ZendevioContactID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.ReadDefault Then
                        ' A Guid has no empty-string form, so the read view tests HasValue
                        ' instead: Nothing, from either a missing debtor or an unset ID, hides the
                        ' field.
                        Return Debtor_ZendevioContactID.HasValue
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

    <VSEditor("tblContact", "BlockAllCommunication")>
    Public ReadOnly Property Debtor_BlockAllCommunication As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            ' Coalesced to False, so a missing debtor reads as communication not blocked.
            Return If(Debtor_DebtorLK?.BlockAllCommunication, False)
        End Get
    End Property
    Public ReadOnly Property Debtor_BlockAllCommunication_Label As String
        Get
            Dim strLabel As String = ""
            If UserGetLabelDsc("Debtor_BlockAllCommunication", strLabel) Then Return strLabel
            Return XperiosLanguage.GetLanguageString("BlockAllCommunication", "Block All Communication")
        End Get
    End Property
    Public ReadOnly Property Debtor_BlockAllCommunication_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_BlockAllCommunication")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' As with Debtor_Individual_Visible, no emptiness test applies, so a False
                    ' value is still shown in the read view unless the hook hides it.
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Supplies only the Archive caption, under the same override-then-language rule. The hook key
    ''' keeps the Debtor_ prefix while the language key is the bare "Archive".
    ''' </summary>
    Public ReadOnly Property Debtor_Archive_Label As String
        Get
            Dim strLabel As String = ""
            If UserGetLabelDsc("Debtor_Archive", strLabel) Then Return strLabel
            Return XperiosLanguage.GetLanguageString("Archive", "Archive")
        End Get
    End Property

End Class
