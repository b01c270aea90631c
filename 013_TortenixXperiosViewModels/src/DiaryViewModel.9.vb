' Exposes the ActivityPlanYear fields of the diary's current plan-year record to the view as
' display-ready properties. Every field reads the ActivityPlanYear_ActivityPlanYearLK object
' afresh on each get, and returns a fixed sample value in design mode before touching it. Each
' field has the same set of companions. A Label comes from user code or the language table. A
' Visible flag comes from user code or from the view mode. Code fields and date fields also have a
' Formatted text. For the one-letter codes, per-value Visible flags let user code hide single
' choices. The string keys passed to the User* hooks are the only link between a property and its
' user overrides, so they must stay in step with the property names.
Imports Tortenix.Xperios.Core
Imports System.Threading

Partial Public Class DiaryViewModel

#Region "Diary Data Class Properties"

#Region "Table : ActivityPlanYear"

    ' ---------------------------------------------------------------------------------
    ' Display the Database & Lookup Items - Diary.DiscountType
    ' ---------------------------------------------------------------------------------
    <VSEditor("tblActivityPlanYear", "DiscountType",
             MaxLength:=1)>
    Public ReadOnly Property ActivityPlanYear_DiscountType As String
        Get
            ' In the designer the lookup object is never read, and a fixed code is shown so that
            ' the formatted and visibility properties have something to render.
            If Bootstrapper.IsDesignMode Then Return "N"
            ' The null-conditional read yields Nothing when no plan-year lookup object is loaded,
            ' so callers must expect Nothing as well as the codes.
            Return ActivityPlanYear_ActivityPlanYearLK?.DiscountType
        End Get
    End Property

    ' Optional Formatted (Display) Version of Item
    Public ReadOnly Property ActivityPlanYear_DiscountType_Formatted As String
        Get
            ' Starts empty, so a user override that returns True without setting a value produces
            ' a blank display.
            Dim myValue As String = ""
            ' User code gets the first chance to format the item; the built-in code-to-text
            ' mapping below runs only when that hook returns False.
            If UserGetFormattedValue("ActivityPlanYear_DiscountType", myValue) = False Then
                ' Checked separately so a missing lookup gives an empty display rather than
                ' falling into the Select Case.
                If ActivityPlanYear_DiscountType Is Nothing Then
                    Return ""
                End If
                ' Maps the stored one-letter code to its display text, e.g. "V" gives "Value
                ' Discount". These texts are fixed English strings, whereas the label goes through
                ' XperiosLanguage.
                Select Case ActivityPlanYear_DiscountType
                    Case "N"
                        Return "None"
                    Case "P"
                        Return "Percentage Discount"
                    Case "V"
                        Return "Value Discount"
                    ' Any code outside N, P and V, including an empty string, displays as blank
                    ' rather than raising an error.
                    Case Else
                        Return ""
                End Select
            End If
            ' Reached only when the user hook returned True, so this is whatever myValue holds
            ' after that call.
            Return myValue
        End Get
    End Property

    ' Optional Label or Description for Item, remember to add to resource file (Labels Tab)
    Public ReadOnly Property ActivityPlanYear_DiscountType_Label As String
        Get
            Dim myValue As String = ""
            ' A user-supplied label wins; otherwise the text comes from XperiosLanguage using the
            ' key "DiscountType" and the English text given here.
            If UserGetLabelDsc("ActivityPlanYear_DiscountType", myValue) = False Then
                myValue = XperiosLanguage.GetLanguageString("DiscountType", "Discount Type")
            End If
            Return myValue
        End Get
    End Property

    'Optional View Properties to force the Visibility of Item
    Public ReadOnly Property ActivityPlanYear_DiscountType_Visible As Boolean
        Get
            ' Visibility is decided by user code first. Show and Hide are absolute, and only
            ' Notspecified falls back to the built-in rule.
            Select Case UserCodeCheckVisibility("ActivityPlanYear_DiscountType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' In an editable view the field always shows so it can be filled in. Only
                    ' read-only views hide it, and only when it has no value.
                    If MyBase.ViewMode = View_ViewModeEnum.Read_Only_Mode Then
                        ' VB string equality treats Nothing as equal to "", so a missing lookup
                        ' object also hides the field here, not just an empty code.
                        If ActivityPlanYear_DiscountType = "" Then Return False
                    End If
                    Return True

                ' Any other CheckVisibilityEnum value hides the item.
                Case Else
                    Return False
            End Select
        End Get
    End Property


    '-- Specific Visiblities for the lookup values
    Public ReadOnly Property ActivityPlanYear_DiscountType_None_Visible As Boolean
        Get
            ' Per-choice flags for the DiscountType codes. Unlike the field flag, Notspecified
            ' simply shows the choice, with no view-mode or value check.
            Select Case UserCodeCheckVisibility("ActivityPlanYear_DiscountType_None")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Same pattern for the "P" choice. The key suffix matches the display text without spaces, not
    ''' the stored code.
    ''' </summary>
    Public ReadOnly Property ActivityPlanYear_DiscountType_PercentageDiscount_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityPlanYear_DiscountType_PercentageDiscount")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Same pattern for the "V" choice; user code can return Hide here to withhold value discounts
    ''' while keeping the others.
    ''' </summary>
    Public ReadOnly Property ActivityPlanYear_DiscountType_ValueDiscount_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityPlanYear_DiscountType_ValueDiscount")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ' ---------------------------------------------------------------------------------
    ' Display the Database & Lookup Items - Diary.Status
    ' ---------------------------------------------------------------------------------
    <VSEditor("tblActivityPlanYear", "Status",
             MaxLength:=1)>
    Public ReadOnly Property ActivityPlanYear_Status As String
        Get
            ' Design-mode sample is "C", so the designer renders "Confirmed".
            If Bootstrapper.IsDesignMode Then Return "C"
            ' As with DiscountType, Nothing comes back when the lookup object is absent.
            Return ActivityPlanYear_ActivityPlanYearLK?.Status
        End Get
    End Property

    ' Optional Formatted (Display) Version of Item
    Public ReadOnly Property ActivityPlanYear_Status_Formatted As String
        Get
            Dim myValue As String = ""
            ' Same override-first order: the user hook may supply its own status text, and the
            ' mapping below is only the fallback.
            If UserGetFormattedValue("ActivityPlanYear_Status", myValue) = False Then
                If ActivityPlanYear_Status Is Nothing Then
                    Return ""
                End If
                ' Status codes are separate from DiscountType codes: "P" here means "Pending",
                ' while in DiscountType it means "Percentage Discount". Code lists must not be
                ' shared between the two.
                Select Case ActivityPlanYear_Status
                    Case "C"
                        Return "Confirmed"
                    Case "D"
                        Return "Draft"
                    Case "P"
                        Return "Pending"
                    ' "S" displays as "ScheduleRequired" with no space, the same text used as the
                    ' suffix of its per-value visibility key.
                    Case "S"
                        Return "ScheduleRequired"
                    ' Codes other than C, D, P and S display as blank.
                    Case Else
                        Return ""
                End Select
            End If
            Return myValue
        End Get
    End Property

    ' Optional Label or Description for Item, remember to add to resource file (Labels Tab)
    Public ReadOnly Property ActivityPlanYear_Status_Label As String
        Get
            Dim myValue As String = ""
            ' Falls back to the language table under the key "Status" when user code gives no
            ' label.
            If UserGetLabelDsc("ActivityPlanYear_Status", myValue) = False Then
                myValue = XperiosLanguage.GetLanguageString("Status", "Status")
            End If
            Return myValue
        End Get
    End Property

    'Optional View Properties to force the Visibility of Item
    Public ReadOnly Property ActivityPlanYear_Status_Visible As Boolean
        Get
            ' Same three-way visibility rule as DiscountType: Show and Hide from user code are
            ' final, and Notspecified defers to view mode and value.
            Select Case UserCodeCheckVisibility("ActivityPlanYear_Status")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If MyBase.ViewMode = View_ViewModeEnum.Read_Only_Mode Then
                        ' A Nothing status, from a missing lookup, counts as "" and hides the
                        ' field in read-only mode.
                        If ActivityPlanYear_Status = "" Then Return False
                    End If
                    Return True

                Case Else
                    Return False
            End Select
        End Get
    End Property


    '-- Specific Visiblities for the lookup values
    Public ReadOnly Property ActivityPlanYear_Status_Confirmed_Visible As Boolean
        Get
            ' Per-choice flags for the four status codes. Each shows unless user code returns Hide
            ' or a value other than Show or Notspecified.
            Select Case UserCodeCheckVisibility("ActivityPlanYear_Status_Confirmed")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Draft choice; follows the same rule as Confirmed.
    ''' </summary>
    Public ReadOnly Property ActivityPlanYear_Status_Draft_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityPlanYear_Status_Draft")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Pending choice; its key is independent of the DiscountType "P" choice even though both codes
    ''' are "P".
    ''' </summary>
    Public ReadOnly Property ActivityPlanYear_Status_Pending_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityPlanYear_Status_Pending")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' ScheduleRequired choice; the key uses the display text rather than the code "S".
    ''' </summary>
    Public ReadOnly Property ActivityPlanYear_Status_ScheduleRequired_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityPlanYear_Status_ScheduleRequired")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ' ---------------------------------------------------------------------------------
    ' Display the Database & Lookup Items - Diary.ConfirmedDate
    ' ---------------------------------------------------------------------------------
    <VSEditor("tblActivityPlanYear", "ConfirmedDate")>
    Public ReadOnly Property ActivityPlanYear_ConfirmedDate As Date?
        Get
            ' Design mode gets a fixed sample date so the formatted property has a value to show.
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            ' Stays a nullable Date, so a missing lookup or an unset date both come back as
            ' Nothing.
            Return ActivityPlanYear_ActivityPlanYearLK?.ConfirmedDate
        End Get
    End Property

    ' Optional Formatted (Display) Version of Item
    Public ReadOnly Property ActivityPlanYear_ConfirmedDate_Formatted As String
        Get
            Dim myValue As String = ""
            ' The user hook may format the date itself; the built-in format applies only when it
            ' returns False.
            If UserGetFormattedValue("ActivityPlanYear_ConfirmedDate", myValue) = False Then
                ' Formats with "dd-MMM-yy" using the UI culture's month names, e.g. 1 January 2000
                ' becomes "01-Jan-00" under an English UI culture. When there is no date, nothing
                ' is returned here and the empty myValue is used.
                If ActivityPlanYear_ConfirmedDate.HasValue = True Then Return ActivityPlanYear_ConfirmedDate.Value.ToString("dd-MMM-yy", Thread.CurrentThread().CurrentUICulture.DateTimeFormat)
            End If
            ' Empty when there is no date and no override, or the user hook's value when it
            ' returned True.
            Return myValue
        End Get
    End Property

    ' Optional Label or Description for Item, remember to add to resource file (Labels Tab)
    Public ReadOnly Property ActivityPlanYear_ConfirmedDate_Label As String
        Get
            Dim myValue As String = ""
            ' Label key is "ConfirmedDate"; user code can replace it via UserGetLabelDsc.
            If UserGetLabelDsc("ActivityPlanYear_ConfirmedDate", myValue) = False Then
                myValue = XperiosLanguage.GetLanguageString("ConfirmedDate", "Confirmed Date")
            End If
            Return myValue
        End Get
    End Property

    'Optional View Properties to force the Visibility of Item
    Public ReadOnly Property ActivityPlanYear_ConfirmedDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityPlanYear_ConfirmedDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' For nullable dates the emptiness test is HasValue rather than comparison
                    ' with "", so a missing lookup and an unset date both hide the field in
                    ' read-only views.
                    If MyBase.ViewMode = View_ViewModeEnum.Read_Only_Mode Then
                        If ActivityPlanYear_ConfirmedDate.HasValue = False Then Return False
                    End If
                    Return True

                Case Else
                    Return False
            End Select
        End Get
    End Property


    ' ---------------------------------------------------------------------------------
    ' Display the Database & Lookup Items - Diary.Quantity
    ' ---------------------------------------------------------------------------------
    <VSEditor("tblActivityPlanYear", "Quantity")>
    Public ReadOnly Property ActivityPlanYear_Quantity As Integer
        Get
            ' Integer fields have no Formatted companion. The If(…, 0) turns a missing lookup
            ' object into 0, so callers never see Nothing.
            If Bootstrapper.IsDesignMode Then Return 1
            'lookup version of Item doesn't exist
            Return If(ActivityPlanYear_ActivityPlanYearLK?.Quantity, 0)
        End Get
    End Property

    ' Optional Label or Description for Item, remember to add to resource file (Labels Tab)
    Public ReadOnly Property ActivityPlanYear_Quantity_Label As String
        Get
            Dim myValue As String = ""
            ' Label lookup follows the same override-then-language-table order as the other
            ' fields.
            If UserGetLabelDsc("ActivityPlanYear_Quantity", myValue) = False Then
                myValue = XperiosLanguage.GetLanguageString("Quantity", "Quantity")
            End If
            Return myValue
        End Get
    End Property

    'Optional View Properties to force the Visibility of Item
    Public ReadOnly Property ActivityPlanYear_Quantity_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityPlanYear_Quantity")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' A zero quantity and a missing lookup both read as 0 here, so in read-only
                    ' mode both hide the field; they cannot be told apart through this property.
                    If MyBase.ViewMode = View_ViewModeEnum.Read_Only_Mode Then
                        If ActivityPlanYear_Quantity = 0 Then Return False
                    End If
                    Return True

                Case Else
                    Return False
            End Select
        End Get
    End Property


    ' ---------------------------------------------------------------------------------
    ' Display the Database & Lookup Items - Diary.Term1StartDate
    ' ---------------------------------------------------------------------------------
    <VSEditor("tblActivityPlanYear", "Term1StartDate")>
    Public ReadOnly Property ActivityPlanYear_Term1StartDate As Date?
        Get
            ' Term start dates repeat the ConfirmedDate pattern, with the same sample date in
            ' design mode.
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            ' Nothing when the lookup is absent or Term1StartDate is unset.
            Return ActivityPlanYear_ActivityPlanYearLK?.Term1StartDate
        End Get
    End Property

    ' Optional Formatted (Display) Version of Item
    Public ReadOnly Property ActivityPlanYear_Term1StartDate_Formatted As String
        Get
            Dim myValue As String = ""
            If UserGetFormattedValue("ActivityPlanYear_Term1StartDate", myValue) = False Then
                ' Same "dd-MMM-yy" UI-culture format as ConfirmedDate; keep the term dates
                ' consistent if one format is changed.
                If ActivityPlanYear_Term1StartDate.HasValue = True Then Return ActivityPlanYear_Term1StartDate.Value.ToString("dd-MMM-yy", Thread.CurrentThread().CurrentUICulture.DateTimeFormat)
            End If
            Return myValue
        End Get
    End Property

    ' Optional Label or Description for Item, remember to add to resource file (Labels Tab)
    Public ReadOnly Property ActivityPlanYear_Term1StartDate_Label As String
        Get
            Dim myValue As String = ""
            If UserGetLabelDsc("ActivityPlanYear_Term1StartDate", myValue) = False Then
                ' Language key "Term1StartDate", with "Term 1 Start Date" passed alongside it.
                myValue = XperiosLanguage.GetLanguageString("Term1StartDate", "Term 1 Start Date")
            End If
            Return myValue
        End Get
    End Property

    'Optional View Properties to force the Visibility of Item
    Public ReadOnly Property ActivityPlanYear_Term1StartDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityPlanYear_Term1StartDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If MyBase.ViewMode = View_ViewModeEnum.Read_Only_Mode Then
                        ' An unset term 1 date hides the field only in read-only views; editable
                        ' views keep it visible for entry.
                        If ActivityPlanYear_Term1StartDate.HasValue = False Then Return False
                    End If
                    Return True

                Case Else
                    Return False
            End Select
        End Get
    End Property


    ' ---------------------------------------------------------------------------------
    ' Display the Database & Lookup Items - Diary.Term2StartDate
    ' ---------------------------------------------------------------------------------
    <VSEditor("tblActivityPlanYear", "Term2StartDate")>
    Public ReadOnly Property ActivityPlanYear_Term2StartDate As Date?
        Get
            ' Term 2 start date; the same design-mode sample and null-conditional read as term 1.
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            Return ActivityPlanYear_ActivityPlanYearLK?.Term2StartDate
        End Get
    End Property

    ' Optional Formatted (Display) Version of Item
    Public ReadOnly Property ActivityPlanYear_Term2StartDate_Formatted As String
        Get
            Dim myValue As String = ""
            If UserGetFormattedValue("ActivityPlanYear_Term2StartDate", myValue) = False Then
                ' Formats only when a date exists, otherwise the empty default is returned.
                If ActivityPlanYear_Term2StartDate.HasValue = True Then Return ActivityPlanYear_Term2StartDate.Value.ToString("dd-MMM-yy", Thread.CurrentThread().CurrentUICulture.DateTimeFormat)
            End If
            Return myValue
        End Get
    End Property

    ' Optional Label or Description for Item, remember to add to resource file (Labels Tab)
    Public ReadOnly Property ActivityPlanYear_Term2StartDate_Label As String
        Get
            Dim myValue As String = ""
            If UserGetLabelDsc("ActivityPlanYear_Term2StartDate", myValue) = False Then
                myValue = XperiosLanguage.GetLanguageString("Term2StartDate", "Term 2 Start Date")
            End If
            Return myValue
        End Get
    End Property

    'Optional View Properties to force the Visibility of Item
    Public ReadOnly Property ActivityPlanYear_Term2StartDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityPlanYear_Term2StartDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If MyBase.ViewMode = View_ViewModeEnum.Read_Only_Mode Then
                        ' Hidden in read-only mode when term 2 has no date.
                        If ActivityPlanYear_Term2StartDate.HasValue = False Then Return False
                    End If
                    Return True

                Case Else
                    Return False
            End Select
        End Get
    End Property


    ' ---------------------------------------------------------------------------------
    ' Display the Database & Lookup Items - Diary.Term3StartDate
    ' ---------------------------------------------------------------------------------
    <VSEditor("tblActivityPlanYear", "Term3StartDate")>
    Public ReadOnly Property ActivityPlanYear_Term3StartDate As Date?
        Get
            ' Term 3 start date, read the same way.
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            Return ActivityPlanYear_ActivityPlanYearLK?.Term3StartDate
        End Get
    End Property

    ' Optional Formatted (Display) Version of Item
    Public ReadOnly Property ActivityPlanYear_Term3StartDate_Formatted As String
        Get
            Dim myValue As String = ""
            If UserGetFormattedValue("ActivityPlanYear_Term3StartDate", myValue) = False Then
                ' Same format and UI-culture choice as the other term dates.
                If ActivityPlanYear_Term3StartDate.HasValue = True Then Return ActivityPlanYear_Term3StartDate.Value.ToString("dd-MMM-yy", Thread.CurrentThread().CurrentUICulture.DateTimeFormat)
            End If
            Return myValue
        End Get
    End Property

    ' Optional Label or Description for Item, remember to add to resource file (Labels Tab)
    Public ReadOnly Property ActivityPlanYear_Term3StartDate_Label As String
        Get
            Dim myValue As String = ""
            If UserGetLabelDsc("ActivityPlanYear_Term3StartDate", myValue) = False Then
                myValue = XperiosLanguage.GetLanguageString("Term3StartDate", "Term 3 Start Date")
            End If
            Return myValue
        End Get
    End Property

    'Optional View Properties to force the Visibility of Item
    Public ReadOnly Property ActivityPlanYear_Term3StartDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityPlanYear_Term3StartDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If MyBase.ViewMode = View_ViewModeEnum.Read_Only_Mode Then
                        ' Read-only views drop an empty term 3 date.
                        If ActivityPlanYear_Term3StartDate.HasValue = False Then Return False
                    End If
                    Return True

                Case Else
                    Return False
            End Select
        End Get
    End Property


    ' ---------------------------------------------------------------------------------
    ' Display the Database & Lookup Items - Diary.Term4StartDate
    ' ---------------------------------------------------------------------------------
    <VSEditor("tblActivityPlanYear", "Term4StartDate")>
    Public ReadOnly Property ActivityPlanYear_Term4StartDate As Date?
        Get
            ' Term 4 start date, read the same way.
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            Return ActivityPlanYear_ActivityPlanYearLK?.Term4StartDate
        End Get
    End Property

    ' Optional Formatted (Display) Version of Item
    Public ReadOnly Property ActivityPlanYear_Term4StartDate_Formatted As String
        Get
            Dim myValue As String = ""
            If UserGetFormattedValue("ActivityPlanYear_Term4StartDate", myValue) = False Then
                ' Formatted only when HasValue is True.
                If ActivityPlanYear_Term4StartDate.HasValue = True Then Return ActivityPlanYear_Term4StartDate.Value.ToString("dd-MMM-yy", Thread.CurrentThread().CurrentUICulture.DateTimeFormat)
            End If
            Return myValue
        End Get
    End Property

    ' Optional Label or Description for Item, remember to add to resource file (Labels Tab)
    Public ReadOnly Property ActivityPlanYear_Term4StartDate_Label As String
        Get
            Dim myValue As String = ""
            If UserGetLabelDsc("ActivityPlanYear_Term4StartDate", myValue) = False Then
                myValue = XperiosLanguage.GetLanguageString("Term4StartDate", "Term 4 Start Date")
            End If
            Return myValue
        End Get
    End Property

    'Optional View Properties to force the Visibility of Item
    Public ReadOnly Property ActivityPlanYear_Term4StartDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityPlanYear_Term4StartDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If MyBase.ViewMode = View_ViewModeEnum.Read_Only_Mode Then
                        ' Hidden when unset in read-only mode.
                        If ActivityPlanYear_Term4StartDate.HasValue = False Then Return False
                    End If
                    Return True

                Case Else
                    Return False
            End Select
        End Get
    End Property


    ' ---------------------------------------------------------------------------------
    ' Display the Database & Lookup Items - Diary.Term5StartDate
    ' ---------------------------------------------------------------------------------
    <VSEditor("tblActivityPlanYear", "Term5StartDate")>
    Public ReadOnly Property ActivityPlanYear_Term5StartDate As Date?
        Get
            ' Term 5 start date, read the same way.
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            Return ActivityPlanYear_ActivityPlanYearLK?.Term5StartDate
        End Get
    End Property

    ' Optional Formatted (Display) Version of Item
    Public ReadOnly Property ActivityPlanYear_Term5StartDate_Formatted As String
        Get
            Dim myValue As String = ""
            If UserGetFormattedValue("ActivityPlanYear_Term5StartDate", myValue) = False Then
                ' Uses the UI culture's DateTimeFormat, so month abbreviations follow the display
                ' language rather than the data.
                If ActivityPlanYear_Term5StartDate.HasValue = True Then Return ActivityPlanYear_Term5StartDate.Value.ToString("dd-MMM-yy", Thread.CurrentThread().CurrentUICulture.DateTimeFormat)
            End If
            Return myValue
        End Get
    End Property

    ' Optional Label or Description for Item, remember to add to resource file (Labels Tab)
    Public ReadOnly Property ActivityPlanYear_Term5StartDate_Label As String
        Get
            Dim myValue As String = ""
            If UserGetLabelDsc("ActivityPlanYear_Term5StartDate", myValue) = False Then
                myValue = XperiosLanguage.GetLanguageString("Term5StartDate", "Term 5 Start Date")
            End If
            Return myValue
        End Get
    End Property

    'Optional View Properties to force the Visibility of Item
    Public ReadOnly Property ActivityPlanYear_Term5StartDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityPlanYear_Term5StartDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If MyBase.ViewMode = View_ViewModeEnum.Read_Only_Mode Then
                        ' Hidden when unset in read-only mode.
                        If ActivityPlanYear_Term5StartDate.HasValue = False Then Return False
                    End If
                    Return True

                Case Else
                    Return False
            End Select
        End Get
    End Property


    ' ---------------------------------------------------------------------------------
    ' Display the Database & Lookup Items - Diary.Term6StartDate
    ' ---------------------------------------------------------------------------------
    <VSEditor("tblActivityPlanYear", "Term6StartDate")>
    Public ReadOnly Property ActivityPlanYear_Term6StartDate As Date?
        Get
            ' Term 6 start date, read the same way as terms 1 to 5.
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            Return ActivityPlanYear_ActivityPlanYearLK?.Term6StartDate
        End Get
    End Property

    ' Optional Formatted (Display) Version of Item
    Public ReadOnly Property ActivityPlanYear_Term6StartDate_Formatted As String
        Get
            Dim myValue As String = ""
            If UserGetFormattedValue("ActivityPlanYear_Term6StartDate", myValue) = False Then
                ' Same "dd-MMM-yy" format; an unset date falls through to the empty myValue.
                If ActivityPlanYear_Term6StartDate.HasValue = True Then Return ActivityPlanYear_Term6StartDate.Value.ToString("dd-MMM-yy", Thread.CurrentThread().CurrentUICulture.DateTimeFormat)
            End If
            Return myValue
        End Get
    End Property

    ' Optional Label or Description for Item, remember to add to resource file (Labels Tab)
    Public ReadOnly Property ActivityPlanYear_Term6StartDate_Label As String
        Get
            Dim myValue As String = ""
            If UserGetLabelDsc("ActivityPlanYear_Term6StartDate", myValue) = False Then
                myValue = XperiosLanguage.GetLanguageString("Term6StartDate", "Term 6 Start Date")
            End If
            Return myValue
        End Get
    End Property

    'Optional View Properties to force the Visibility of Item
    Public ReadOnly Property ActivityPlanYear_Term6StartDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityPlanYear_Term6StartDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If MyBase.ViewMode = View_ViewModeEnum.Read_Only_Mode Then
                        ' Hidden when unset in read-only mode; user code can still force it with
                        ' Show.
                        If ActivityPlanYear_Term6StartDate.HasValue = False Then Return False
                    End If
                    Return True

                Case Else
                    Return False
            End Select
        End Get
    End Property


    ' ---------------------------------------------------------------------------------
    ' Display the Database & Lookup Items - Diary.Term1Sessions
    ' ---------------------------------------------------------------------------------
    <VSEditor("tblActivityPlanYear", "Term1Sessions")>
    Public ReadOnly Property ActivityPlanYear_Term1Sessions As Integer
        Get
            ' Session counts follow the Quantity pattern: design mode shows 1, and a missing
            ' lookup becomes 0.
            If Bootstrapper.IsDesignMode Then Return 1
            'lookup version of Item doesn't exist
            Return If(ActivityPlanYear_ActivityPlanYearLK?.Term1Sessions, 0)
        End Get
    End Property

    ' Optional Label or Description for Item, remember to add to resource file (Labels Tab)
    Public ReadOnly Property ActivityPlanYear_Term1Sessions_Label As String
        Get
            Dim myValue As String = ""
            If UserGetLabelDsc("ActivityPlanYear_Term1Sessions", myValue) = False Then
                ' Language key "Term1Sessions", overridable by UserGetLabelDsc.
                myValue = XperiosLanguage.GetLanguageString("Term1Sessions", "Term 1 Sessions")
            End If
            Return myValue
        End Get
    End Property

    'Optional View Properties to force the Visibility of Item
    Public ReadOnly Property ActivityPlanYear_Term1Sessions_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityPlanYear_Term1Sessions")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If MyBase.ViewMode = View_ViewModeEnum.Read_Only_Mode Then
                        ' A count of 0, whether stored or from a missing lookup, hides the field
                        ' in read-only views.
                        If ActivityPlanYear_Term1Sessions = 0 Then Return False
                    End If
                    Return True

                Case Else
                    Return False
            End Select
        End Get
    End Property


    ' ---------------------------------------------------------------------------------
    ' Display the Database & Lookup Items - Diary.Term2Sessions
    ' ---------------------------------------------------------------------------------
    <VSEditor("tblActivityPlanYear", "Term2Sessions")>
    Public ReadOnly Property ActivityPlanYear_Term2Sessions As Integer
        Get
            ' Term 2 sessions; 0 when the lookup object is absent.
            If Bootstrapper.IsDesignMode Then Return 1
            'lookup version of Item doesn't exist
            Return If(ActivityPlanYear_ActivityPlanYearLK?.Term2Sessions, 0)
        End Get
    End Property

    ' Optional Label or Description for Item, remember to add to resource file (Labels Tab)
    Public ReadOnly Property ActivityPlanYear_Term2Sessions_Label As String
        Get
            Dim myValue As String = ""
            If UserGetLabelDsc("ActivityPlanYear_Term2Sessions", myValue) = False Then
                myValue = XperiosLanguage.GetLanguageString("Term2Sessions", "Term 2 Sessions")
            End If
            Return myValue
        End Get
    End Property

    'Optional View Properties to force the Visibility of Item
    Public ReadOnly Property ActivityPlanYear_Term2Sessions_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityPlanYear_Term2Sessions")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If MyBase.ViewMode = View_ViewModeEnum.Read_Only_Mode Then
                        ' Zero sessions hide the term 2 field in read-only mode.
                        If ActivityPlanYear_Term2Sessions = 0 Then Return False
                    End If
                    Return True

                Case Else
                    Return False
            End Select
        End Get
    End Property


    ' ---------------------------------------------------------------------------------
    ' Display the Database & Lookup Items - Diary.Term3Sessions
    ' ---------------------------------------------------------------------------------
    <VSEditor("tblActivityPlanYear", "Term3Sessions")>
    Public ReadOnly Property ActivityPlanYear_Term3Sessions As Integer
        Get
            ' Term 3 sessions, read the same way as terms 1 and 2.
            If Bootstrapper.IsDesignMode Then Return 1
            'lookup version of Item doesn't exist
            Return If(ActivityPlanYear_ActivityPlanYearLK?.Term3Sessions, 0)
        End Get
    End Property

    ' Optional Label or Description for Item, remember to add to resource file (Labels Tab)
    Public ReadOnly Property ActivityPlanYear_Term3Sessions_Label As String
        Get
            Dim myValue As String = ""
            If UserGetLabelDsc("ActivityPlanYear_Term3Sessions", myValue) = False Then
                myValue = XperiosLanguage.GetLanguageString("Term3Sessions", "Term 3 Sessions")
            End If
            Return myValue
        End Get
    End Property

    'Optional View Properties to force the Visibility of Item
    Public ReadOnly Property ActivityPlanYear_Term3Sessions_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityPlanYear_Term3Sessions")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If MyBase.ViewMode = View_ViewModeEnum.Read_Only_Mode Then
                        ' As with the other counts, 0 hides the field only when the view is
                        ' read-only and user code left visibility Notspecified.
                        If ActivityPlanYear_Term3Sessions = 0 Then Return False
                    End If
                    Return True

                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#End Region

End Class
