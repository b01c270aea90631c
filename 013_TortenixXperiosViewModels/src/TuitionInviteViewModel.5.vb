' Exposes the fields of an activity plan year record, reached through
' ActivityPlanYear_ActivityPlanYearLK, as read-only properties on this view model. Most fields
' come as a group of four properties: the raw value, a _Formatted string for dates and costs, a
' _Label caption and a _Visible flag. Every value is worked out again on each read and nothing is
' cached here, so the results follow whatever ActivityPlanYear_ActivityPlanYearLK and ViewMode
' hold at that moment. The formatted, label and visibility properties first ask the User* calls
' for an override. They fall back to built-in formatting, a language lookup or a list-view rule
' that hides empty values only when no override is given.
Imports System.Threading
Imports HtmlAgilityPack
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Partial Public Class TuitionInviteViewModel
    Inherits ListModifyItemBaseViewModel
    ''' <summary>
    ''' Ties this property to the "tblActivityPlanYear" table and its "ConfirmedDate" column. Each
    ''' raw-value property in this file carries the same attribute, with the column matching its
    ''' suffix, while the _Formatted, _Label and _Visible companions carry none.
    ''' </summary>
    <VSEditor("tblActivityPlanYear", "ConfirmedDate")> _
    Public ReadOnly Property ActivityPlanYear_ConfirmedDate As DateTime?
        Get
            ' In design mode a fixed sample value comes back, so a layout preview shows a filled
            ' field without a loaded record. CDate parses the string under the current culture.
            If (Bootstrapper.IsDesignMode) Then
                Return CDate("01-Jan-2000")
            End If
            ' The null-conditional read gives Nothing when ActivityPlanYear_ActivityPlanYearLK is
            ' Nothing, so every caller of this DateTime? must allow for an empty value.
            Return ActivityPlanYear_ActivityPlanYearLK?.ConfirmedDate
        End Get
    End Property
    Public ReadOnly Property ActivityPlanYear_ConfirmedDate_Formatted As String
        Get
            ' Starting from an empty string means a missing date shows as "" rather than Nothing,
            ' which keeps bound text safe to display.
            Dim fValue As String = ""
            ' When UserGetFormattedValue returns True, the built-in date format is skipped and
            ' fValue is returned as that call left it. The key is the full property name, prefix
            ' included.
            If Not UserGetFormattedValue("ActivityPlanYear_ConfirmedDate", fValue) Then
                ' The HasValue guard keeps an absent date as the empty string instead of
                ' formatting Nothing.
                If ActivityPlanYear_ConfirmedDate.HasValue Then
                    ' The pattern uses the thread's CurrentUICulture, so month abbreviations
                    ' follow the UI language. For example, the design-mode sample date formats as
                    ' "01-Jan-00" under an English UI culture.
                    fValue = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ActivityPlanYear_ConfirmedDate)
                End If
            End If
            Return fValue
        End Get
    End Property
    Public ReadOnly Property ActivityPlanYear_ConfirmedDate_Label As String
        Get
            Dim fValue As String = ""
            ' UserGetLabelDsc is keyed by the full property name, but the language lookup below
            ' uses only the column name "ConfirmedDate". It also passes an English caption as its
            ' second argument.
            If Not UserGetLabelDsc("ActivityPlanYear_ConfirmedDate", fValue) Then
                fValue = XperiosLanguage.GetLanguageString("ConfirmedDate", "Confirmed Date")
            End If
            Return fValue
        End Get
    End Property
    Public ReadOnly Property ActivityPlanYear_ConfirmedDate_Visible As Boolean
        Get
            ' Visibility is settled in stages. The result of UserCodeCheckVisibility is checked
            ' first, and the record's value matters only when that result is Notspecified.
            Dim vcValue = UserCodeCheckVisibility("ActivityPlanYear_ConfirmedDate")
            Dim fValue As Boolean
            ' Hide and Show are taken as they are, whatever the view mode or value.
            Select Case vcValue
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    fValue = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    fValue = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' With no override in list view, a cell shows only when it has a value. In any
                    ' other view mode the field always shows, empty or not.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ListView Then
                        ' For example, a record whose ConfirmedDate is Nothing, or no record at
                        ' all, gives False here in list view.
                        fValue = If(ActivityPlanYear_ConfirmedDate Is Nothing, False, True)
                    Else
                        fValue = True
                    End If
                ' Any CheckVisibilityEnum value other than the three handled above hides the
                ' field.
                Case Else
                    fValue = False
            End Select
            Return fValue
        End Get
    End Property
    ''' <summary>
    ''' Quantity is an Integer, not nullable, so its companions test for zero instead of Nothing.
    ''' </summary>
    <VSEditor("tblActivityPlanYear", "Quantity")> _
    Public ReadOnly Property ActivityPlanYear_Quantity As Integer
        Get
            ' The design-time sample is 1, which is non-zero, so the list-view visibility rule
            ' keeps it shown in a preview.
            If (Bootstrapper.IsDesignMode) Then
                Return 1
            End If
            ' If(..., 0) turns a missing lookup record into 0, so this property never returns
            ' Nothing.
            Return If(ActivityPlanYear_ActivityPlanYearLK?.Quantity, 0)
        End Get
    End Property
    Public ReadOnly Property ActivityPlanYear_Quantity_Label As String
        Get
            Dim fValue As String = ""
            ' Quantity has no _Formatted companion, so bound views get the raw Integer. Only the
            ' caption passes through the override check and then the language lookup.
            If Not UserGetLabelDsc("ActivityPlanYear_Quantity", fValue) Then
                fValue = XperiosLanguage.GetLanguageString("Quantity", "Quantity")
            End If
            Return fValue
        End Get
    End Property
    Public ReadOnly Property ActivityPlanYear_Quantity_Visible As Boolean
        Get
            ' This follows the same staged check as the date fields. Only the Notspecified
            ' list-view branch differs, comparing with zero.
            Dim vcValue = UserCodeCheckVisibility("ActivityPlanYear_Quantity")
            Dim fValue As Boolean
            Select Case vcValue
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    fValue = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    fValue = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ListView Then
                        ' Because a missing record is also turned into 0 above, list view cannot
                        ' tell a stored zero quantity from no record, and it hides both.
                        fValue = If(ActivityPlanYear_Quantity = 0, False, True)
                    Else
                        fValue = True
                    End If
                Case Else
                    fValue = False
            End Select
            Return fValue
        End Get
    End Property
    ''' <summary>
    ''' Term start dates run from Term1StartDate through Term6StartDate, and each has the same
    ''' four-property group as ConfirmedDate.
    ''' </summary>
    <VSEditor("tblActivityPlanYear", "Term1StartDate")> _
    Public ReadOnly Property ActivityPlanYear_Term1StartDate As DateTime?
        Get
            ' Each of the term start dates uses the same 01-Jan-2000 sample in design mode, so a
            ' preview shows identical dates for all of them.
            If (Bootstrapper.IsDesignMode) Then
                Return CDate("01-Jan-2000")
            End If
            ' Term1StartDate comes straight from the lookup record, and an absent record gives
            ' Nothing.
            Return ActivityPlanYear_ActivityPlanYearLK?.Term1StartDate
        End Get
    End Property
    Public ReadOnly Property ActivityPlanYear_Term1StartDate_Formatted As String
        Get
            Dim fValue As String = ""
            ' An override from UserGetFormattedValue for "ActivityPlanYear_Term1StartDate" fully
            ' replaces the dd-MMM-yy output, including for an empty date.
            If Not UserGetFormattedValue("ActivityPlanYear_Term1StartDate", fValue) Then
                If ActivityPlanYear_Term1StartDate.HasValue Then
                    ' The two-digit year drops the century. For example, dates in 1900 and 2000
                    ' both end in "-00".
                    fValue = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ActivityPlanYear_Term1StartDate)
                End If
            End If
            Return fValue
        End Get
    End Property
    Public ReadOnly Property ActivityPlanYear_Term1StartDate_Label As String
        Get
            Dim fValue As String = ""
            If Not UserGetLabelDsc("ActivityPlanYear_Term1StartDate", fValue) Then
                ' The language key "Term1StartDate" matches the column name given in the VSEditor
                ' attribute, not the property name.
                fValue = XperiosLanguage.GetLanguageString("Term1StartDate", "Term 1 Start Date")
            End If
            Return fValue
        End Get
    End Property
    Public ReadOnly Property ActivityPlanYear_Term1StartDate_Visible As Boolean
        Get
            Dim vcValue = UserCodeCheckVisibility("ActivityPlanYear_Term1StartDate")
            Dim fValue As Boolean
            Select Case vcValue
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    fValue = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    fValue = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ListView Then
                        ' A Term1StartDate with no value hides the field in list view when no
                        ' override applies.
                        fValue = If(ActivityPlanYear_Term1StartDate Is Nothing, False, True)
                    Else
                        fValue = True
                    End If
                Case Else
                    fValue = False
            End Select
            Return fValue
        End Get
    End Property
    <VSEditor("tblActivityPlanYear", "Term2StartDate")> _
    Public ReadOnly Property ActivityPlanYear_Term2StartDate As DateTime?
        Get
            ' The design-time sample mirrors Term1StartDate, so the two cannot be told apart in a
            ' preview.
            If (Bootstrapper.IsDesignMode) Then
                Return CDate("01-Jan-2000")
            End If
            ' This reads the Term2StartDate member of the same lookup record used by the other
            ' term fields. All six start dates share that single source object.
            Return ActivityPlanYear_ActivityPlanYearLK?.Term2StartDate
        End Get
    End Property
    Public ReadOnly Property ActivityPlanYear_Term2StartDate_Formatted As String
        Get
            Dim fValue As String = ""
            If Not UserGetFormattedValue("ActivityPlanYear_Term2StartDate", fValue) Then
                If ActivityPlanYear_Term2StartDate.HasValue Then
                    ' This uses the same culture-aware dd-MMM-yy pattern as the other dates, so
                    ' changing the date display means editing each _Formatted property in turn.
                    fValue = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ActivityPlanYear_Term2StartDate)
                End If
            End If
            Return fValue
        End Get
    End Property
    Public ReadOnly Property ActivityPlanYear_Term2StartDate_Label As String
        Get
            Dim fValue As String = ""
            If Not UserGetLabelDsc("ActivityPlanYear_Term2StartDate", fValue) Then
                ' The English caption "Term 2 Start Date" is the second argument to
                ' GetLanguageString, beside the key "Term2StartDate".
                fValue = XperiosLanguage.GetLanguageString("Term2StartDate", "Term 2 Start Date")
            End If
            Return fValue
        End Get
    End Property
    Public ReadOnly Property ActivityPlanYear_Term2StartDate_Visible As Boolean
        Get
            Dim vcValue = UserCodeCheckVisibility("ActivityPlanYear_Term2StartDate")
            Dim fValue As Boolean
            Select Case vcValue
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    fValue = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    fValue = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ListView Then
                        ' In list view, a missing Term2StartDate hides the field even when other
                        ' term dates on the same record have values.
                        fValue = If(ActivityPlanYear_Term2StartDate Is Nothing, False, True)
                    Else
                        fValue = True
                    End If
                Case Else
                    fValue = False
            End Select
            Return fValue
        End Get
    End Property
    <VSEditor("tblActivityPlanYear", "Term3StartDate")> _
    Public ReadOnly Property ActivityPlanYear_Term3StartDate As DateTime?
        Get
            If (Bootstrapper.IsDesignMode) Then
                ' This is the design-mode short circuit. It runs before
                ' ActivityPlanYear_ActivityPlanYearLK is touched, so a preview needs no record.
                Return CDate("01-Jan-2000")
            End If
            ' Nothing comes back both when the record is absent and when its Term3StartDate is
            ' empty.
            Return ActivityPlanYear_ActivityPlanYearLK?.Term3StartDate
        End Get
    End Property
    Public ReadOnly Property ActivityPlanYear_Term3StartDate_Formatted As String
        Get
            Dim fValue As String = ""
            If Not UserGetFormattedValue("ActivityPlanYear_Term3StartDate", fValue) Then
                If ActivityPlanYear_Term3StartDate.HasValue Then
                    ' This runs only after the override check fails and the date has a value.
                    ' Otherwise fValue stays as it was left.
                    fValue = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ActivityPlanYear_Term3StartDate)
                End If
            End If
            Return fValue
        End Get
    End Property
    Public ReadOnly Property ActivityPlanYear_Term3StartDate_Label As String
        Get
            Dim fValue As String = ""
            If Not UserGetLabelDsc("ActivityPlanYear_Term3StartDate", fValue) Then
                fValue = XperiosLanguage.GetLanguageString("Term3StartDate", "Term 3 Start Date")
            End If
            Return fValue
        End Get
    End Property
    Public ReadOnly Property ActivityPlanYear_Term3StartDate_Visible As Boolean
        Get
            ' The override key "ActivityPlanYear_Term3StartDate" must match the one used by the
            ' _Formatted and _Label properties, so the same name drives all three checks.
            Dim vcValue = UserCodeCheckVisibility("ActivityPlanYear_Term3StartDate")
            Dim fValue As Boolean
            Select Case vcValue
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    fValue = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    fValue = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ListView Then
                        ' When the date is Nothing in list view, this gives False. In edit or
                        ' detail modes the Else branch keeps the field shown.
                        fValue = If(ActivityPlanYear_Term3StartDate Is Nothing, False, True)
                    Else
                        fValue = True
                    End If
                Case Else
                    fValue = False
            End Select
            Return fValue
        End Get
    End Property
    <VSEditor("tblActivityPlanYear", "Term4StartDate")> _
    Public ReadOnly Property ActivityPlanYear_Term4StartDate As DateTime?
        Get
            If (Bootstrapper.IsDesignMode) Then
                Return CDate("01-Jan-2000")
            End If
            ' Reads Term4StartDate with the same null-conditional pattern, so no exception is
            ' raised for a missing record.
            Return ActivityPlanYear_ActivityPlanYearLK?.Term4StartDate
        End Get
    End Property
    Public ReadOnly Property ActivityPlanYear_Term4StartDate_Formatted As String
        Get
            Dim fValue As String = ""
            If Not UserGetFormattedValue("ActivityPlanYear_Term4StartDate", fValue) Then
                If ActivityPlanYear_Term4StartDate.HasValue Then
                    ' The format provider is CurrentUICulture read at call time, so a culture
                    ' change on the thread shows on the next read of this property.
                    fValue = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ActivityPlanYear_Term4StartDate)
                End If
            End If
            Return fValue
        End Get
    End Property
    Public ReadOnly Property ActivityPlanYear_Term4StartDate_Label As String
        Get
            Dim fValue As String = ""
            If Not UserGetLabelDsc("ActivityPlanYear_Term4StartDate", fValue) Then
                ' If UserGetLabelDsc supplies a caption, the language lookup for "Term4StartDate"
                ' is not made at all.
                fValue = XperiosLanguage.GetLanguageString("Term4StartDate", "Term 4 Start Date")
            End If
            Return fValue
        End Get
    End Property
    Public ReadOnly Property ActivityPlanYear_Term4StartDate_Visible As Boolean
        Get
            Dim vcValue = UserCodeCheckVisibility("ActivityPlanYear_Term4StartDate")
            Dim fValue As Boolean
            Select Case vcValue
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    fValue = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    fValue = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ListView Then
                        ' For example, in list view with no override, a record with Term4StartDate
                        ' set gives True and one without it gives False.
                        fValue = If(ActivityPlanYear_Term4StartDate Is Nothing, False, True)
                    Else
                        fValue = True
                    End If
                Case Else
                    fValue = False
            End Select
            Return fValue
        End Get
    End Property
    <VSEditor("tblActivityPlanYear", "Term5StartDate")> _
    Public ReadOnly Property ActivityPlanYear_Term5StartDate As DateTime?
        Get
            If (Bootstrapper.IsDesignMode) Then
                Return CDate("01-Jan-2000")
            End If
            ' Term5StartDate follows the same null handling as the other start dates.
            Return ActivityPlanYear_ActivityPlanYearLK?.Term5StartDate
        End Get
    End Property
    Public ReadOnly Property ActivityPlanYear_Term5StartDate_Formatted As String
        Get
            Dim fValue As String = ""
            If Not UserGetFormattedValue("ActivityPlanYear_Term5StartDate", fValue) Then
                If ActivityPlanYear_Term5StartDate.HasValue Then
                    ' For example, a Term5StartDate equal to the design sample shows as
                    ' "01-Jan-00" under an English UI culture, and an absent one shows as "".
                    fValue = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ActivityPlanYear_Term5StartDate)
                End If
            End If
            Return fValue
        End Get
    End Property
    Public ReadOnly Property ActivityPlanYear_Term5StartDate_Label As String
        Get
            Dim fValue As String = ""
            ' This is the label stage. The override wins, and otherwise the caption comes from the
            ' "Term5StartDate" language key.
            If Not UserGetLabelDsc("ActivityPlanYear_Term5StartDate", fValue) Then
                fValue = XperiosLanguage.GetLanguageString("Term5StartDate", "Term 5 Start Date")
            End If
            Return fValue
        End Get
    End Property
    Public ReadOnly Property ActivityPlanYear_Term5StartDate_Visible As Boolean
        Get
            Dim vcValue = UserCodeCheckVisibility("ActivityPlanYear_Term5StartDate")
            Dim fValue As Boolean
            Select Case vcValue
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    fValue = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    fValue = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ListView Then
                        ' This is the only place a missing Term5StartDate changes the UI. In list
                        ' view it hides the field.
                        fValue = If(ActivityPlanYear_Term5StartDate Is Nothing, False, True)
                    Else
                        fValue = True
                    End If
                Case Else
                    fValue = False
            End Select
            Return fValue
        End Get
    End Property
    <VSEditor("tblActivityPlanYear", "Term6StartDate")> _
    Public ReadOnly Property ActivityPlanYear_Term6StartDate As DateTime?
        Get
            If (Bootstrapper.IsDesignMode) Then
                Return CDate("01-Jan-2000")
            End If
            ' Term6StartDate is the last of the start dates here, and it reads the same lookup
            ' record.
            Return ActivityPlanYear_ActivityPlanYearLK?.Term6StartDate
        End Get
    End Property
    Public ReadOnly Property ActivityPlanYear_Term6StartDate_Formatted As String
        Get
            Dim fValue As String = ""
            If Not UserGetFormattedValue("ActivityPlanYear_Term6StartDate", fValue) Then
                If ActivityPlanYear_Term6StartDate.HasValue Then
                    ' This formats Term6StartDate the same way as the other start dates. An
                    ' override for "ActivityPlanYear_Term6StartDate" bypasses it.
                    fValue = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ActivityPlanYear_Term6StartDate)
                End If
            End If
            Return fValue
        End Get
    End Property
    Public ReadOnly Property ActivityPlanYear_Term6StartDate_Label As String
        Get
            Dim fValue As String = ""
            If Not UserGetLabelDsc("ActivityPlanYear_Term6StartDate", fValue) Then
                fValue = XperiosLanguage.GetLanguageString("Term6StartDate", "Term 6 Start Date")
            End If
            Return fValue
        End Get
    End Property
    Public ReadOnly Property ActivityPlanYear_Term6StartDate_Visible As Boolean
        Get
            Dim vcValue = UserCodeCheckVisibility("ActivityPlanYear_Term6StartDate")
            Dim fValue As Boolean
            Select Case vcValue
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    fValue = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    fValue = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ListView Then
                        ' A Term6StartDate with no value hides the field in list view, matching
                        ' the other date fields.
                        fValue = If(ActivityPlanYear_Term6StartDate Is Nothing, False, True)
                    Else
                        fValue = True
                    End If
                Case Else
                    fValue = False
            End Select
            Return fValue
        End Get
    End Property
    ''' <summary>
    ''' Term sessions run from Term1Sessions through Term6Sessions. They are Integers with _Label
    ''' and _Visible companions but no _Formatted one.
    ''' </summary>
    <VSEditor("tblActivityPlanYear", "Term1Sessions")> _
    Public ReadOnly Property ActivityPlanYear_Term1Sessions As Integer
        Get
            ' The design-time sample of 1 is non-zero, so the list-view visibility rule would
            ' still show the field.
            If (Bootstrapper.IsDesignMode) Then
                Return 1
            End If
            ' Coalescing to 0 means no record and zero stored sessions give the same value to
            ' every caller.
            Return If(ActivityPlanYear_ActivityPlanYearLK?.Term1Sessions, 0)
        End Get
    End Property
    Public ReadOnly Property ActivityPlanYear_Term1Sessions_Label As String
        Get
            Dim fValue As String = ""
            ' The override key is the full "ActivityPlanYear_Term1Sessions" name. The language key
            ' is "Term1Sessions", with "Term 1 Sessions" as the English caption.
            If Not UserGetLabelDsc("ActivityPlanYear_Term1Sessions", fValue) Then
                fValue = XperiosLanguage.GetLanguageString("Term1Sessions", "Term 1 Sessions")
            End If
            Return fValue
        End Get
    End Property
    Public ReadOnly Property ActivityPlanYear_Term1Sessions_Visible As Boolean
        Get
            Dim vcValue = UserCodeCheckVisibility("ActivityPlanYear_Term1Sessions")
            Dim fValue As Boolean
            Select Case vcValue
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    fValue = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    fValue = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ListView Then
                        ' For example, with 0 sessions, or no record, in list view this gives
                        ' False, and with 3 sessions it gives True.
                        fValue = If(ActivityPlanYear_Term1Sessions = 0, False, True)
                    Else
                        fValue = True
                    End If
                Case Else
                    fValue = False
            End Select
            Return fValue
        End Get
    End Property
    <VSEditor("tblActivityPlanYear", "Term2Sessions")> _
    Public ReadOnly Property ActivityPlanYear_Term2Sessions As Integer
        Get
            If (Bootstrapper.IsDesignMode) Then
                Return 1
            End If
            ' Reads Term2Sessions and falls back to 0 when nothing is found.
            Return If(ActivityPlanYear_ActivityPlanYearLK?.Term2Sessions, 0)
        End Get
    End Property
    Public ReadOnly Property ActivityPlanYear_Term2Sessions_Label As String
        Get
            Dim fValue As String = ""
            If Not UserGetLabelDsc("ActivityPlanYear_Term2Sessions", fValue) Then
                fValue = XperiosLanguage.GetLanguageString("Term2Sessions", "Term 2 Sessions")
            End If
            Return fValue
        End Get
    End Property
    Public ReadOnly Property ActivityPlanYear_Term2Sessions_Visible As Boolean
        Get
            Dim vcValue = UserCodeCheckVisibility("ActivityPlanYear_Term2Sessions")
            Dim fValue As Boolean
            Select Case vcValue
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    fValue = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    fValue = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ListView Then
                        ' A Term2Sessions value of 0 hides the field in list view only. Other view
                        ' modes show it with 0.
                        fValue = If(ActivityPlanYear_Term2Sessions = 0, False, True)
                    Else
                        fValue = True
                    End If
                Case Else
                    fValue = False
            End Select
            Return fValue
        End Get
    End Property
    <VSEditor("tblActivityPlanYear", "Term3Sessions")> _
    Public ReadOnly Property ActivityPlanYear_Term3Sessions As Integer
        Get
            If (Bootstrapper.IsDesignMode) Then
                Return 1
            End If
            ' This is the same coalescing read for Term3Sessions, so a missing record shows as 0
            ' outside list view.
            Return If(ActivityPlanYear_ActivityPlanYearLK?.Term3Sessions, 0)
        End Get
    End Property
    Public ReadOnly Property ActivityPlanYear_Term3Sessions_Label As String
        Get
            Dim fValue As String = ""
            If Not UserGetLabelDsc("ActivityPlanYear_Term3Sessions", fValue) Then
                fValue = XperiosLanguage.GetLanguageString("Term3Sessions", "Term 3 Sessions")
            End If
            Return fValue
        End Get
    End Property
    Public ReadOnly Property ActivityPlanYear_Term3Sessions_Visible As Boolean
        Get
            Dim vcValue = UserCodeCheckVisibility("ActivityPlanYear_Term3Sessions")
            Dim fValue As Boolean
            Select Case vcValue
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    fValue = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    fValue = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ListView Then
                        ' List view hides a zero Term3Sessions value. Negative counts are not
                        ' zero, so they stay visible.
                        fValue = If(ActivityPlanYear_Term3Sessions = 0, False, True)
                    Else
                        fValue = True
                    End If
                Case Else
                    fValue = False
            End Select
            Return fValue
        End Get
    End Property
    <VSEditor("tblActivityPlanYear", "Term4Sessions")> _
    Public ReadOnly Property ActivityPlanYear_Term4Sessions As Integer
        Get
            If (Bootstrapper.IsDesignMode) Then
                Return 1
            End If
            ' Reads Term4Sessions from the shared lookup record, with 0 for a missing value.
            Return If(ActivityPlanYear_ActivityPlanYearLK?.Term4Sessions, 0)
        End Get
    End Property
    Public ReadOnly Property ActivityPlanYear_Term4Sessions_Label As String
        Get
            Dim fValue As String = ""
            If Not UserGetLabelDsc("ActivityPlanYear_Term4Sessions", fValue) Then
                fValue = XperiosLanguage.GetLanguageString("Term4Sessions", "Term 4 Sessions")
            End If
            Return fValue
        End Get
    End Property
    Public ReadOnly Property ActivityPlanYear_Term4Sessions_Visible As Boolean
        Get
            Dim vcValue = UserCodeCheckVisibility("ActivityPlanYear_Term4Sessions")
            Dim fValue As Boolean
            Select Case vcValue
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    fValue = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    fValue = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ListView Then
                        ' With a Show override, even 0 sessions stay visible in list view, because
                        ' the value is tested only in the Notspecified branch.
                        fValue = If(ActivityPlanYear_Term4Sessions = 0, False, True)
                    Else
                        fValue = True
                    End If
                Case Else
                    fValue = False
            End Select
            Return fValue
        End Get
    End Property
    <VSEditor("tblActivityPlanYear", "Term5Sessions")> _
    Public ReadOnly Property ActivityPlanYear_Term5Sessions As Integer
        Get
            If (Bootstrapper.IsDesignMode) Then
                Return 1
            End If
            ' Term5Sessions comes back as 0 when the lookup record is absent, so the visibility
            ' test below treats that the same as a stored zero.
            Return If(ActivityPlanYear_ActivityPlanYearLK?.Term5Sessions, 0)
        End Get
    End Property
    Public ReadOnly Property ActivityPlanYear_Term5Sessions_Label As String
        Get
            Dim fValue As String = ""
            If Not UserGetLabelDsc("ActivityPlanYear_Term5Sessions", fValue) Then
                fValue = XperiosLanguage.GetLanguageString("Term5Sessions", "Term 5 Sessions")
            End If
            Return fValue
        End Get
    End Property
    Public ReadOnly Property ActivityPlanYear_Term5Sessions_Visible As Boolean
        Get
            Dim vcValue = UserCodeCheckVisibility("ActivityPlanYear_Term5Sessions")
            Dim fValue As Boolean
            Select Case vcValue
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    fValue = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    fValue = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ListView Then
                        ' Hides a zero Term5Sessions in list view when no override applies.
                        fValue = If(ActivityPlanYear_Term5Sessions = 0, False, True)
                    Else
                        fValue = True
                    End If
                Case Else
                    fValue = False
            End Select
            Return fValue
        End Get
    End Property
    <VSEditor("tblActivityPlanYear", "Term6Sessions")> _
    Public ReadOnly Property ActivityPlanYear_Term6Sessions As Integer
        Get
            If (Bootstrapper.IsDesignMode) Then
                Return 1
            End If
            ' The last sessions field, with the same design-time sample and zero fallback as the
            ' others.
            Return If(ActivityPlanYear_ActivityPlanYearLK?.Term6Sessions, 0)
        End Get
    End Property
    Public ReadOnly Property ActivityPlanYear_Term6Sessions_Label As String
        Get
            Dim fValue As String = ""
            If Not UserGetLabelDsc("ActivityPlanYear_Term6Sessions", fValue) Then
                fValue = XperiosLanguage.GetLanguageString("Term6Sessions", "Term 6 Sessions")
            End If
            Return fValue
        End Get
    End Property
    Public ReadOnly Property ActivityPlanYear_Term6Sessions_Visible As Boolean
        Get
            Dim vcValue = UserCodeCheckVisibility("ActivityPlanYear_Term6Sessions")
            Dim fValue As Boolean
            Select Case vcValue
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    fValue = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    fValue = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ListView Then
                        ' A Term6Sessions value of 0 in list view gives False. Any non-zero value
                        ' gives True.
                        fValue = If(ActivityPlanYear_Term6Sessions = 0, False, True)
                    Else
                        fValue = True
                    End If
                Case Else
                    fValue = False
            End Select
            Return fValue
        End Get
    End Property
    ''' <summary>
    ''' Term costs are Decimals with all four companion properties, including a currency-formatted
    ''' string.
    ''' </summary>
    <VSEditor("tblActivityPlanYear", "Term1Cost")> _
    Public ReadOnly Property ActivityPlanYear_Term1Cost As Decimal
        Get
            If (Bootstrapper.IsDesignMode) Then
                ' The design-time sample 1D previews as a one-unit currency amount through the
                ' _Formatted property.
                Return 1D
            End If
            ' If(..., 0D) makes a missing record read as a zero cost rather than Nothing.
            Return If(ActivityPlanYear_ActivityPlanYearLK?.Term1Cost, 0D)
        End Get
    End Property
    Public ReadOnly Property ActivityPlanYear_Term1Cost_Formatted As String
        Get
            Dim fValue As String = ""
            If Not UserGetFormattedValue("ActivityPlanYear_Term1Cost", fValue) Then
                ' "{0:c}" is applied with no provider, so it uses the thread's CurrentCulture
                ' rather than the CurrentUICulture the dates use. The two can differ. For example,
                ' 1D gives "$1.00" under an en-US culture. Unlike the dates, a zero cost still
                ' formats as a currency string rather than "".
                fValue = String.Format("{0:c}", ActivityPlanYear_Term1Cost)
            End If
            Return fValue
        End Get
    End Property
    Public ReadOnly Property ActivityPlanYear_Term1Cost_Label As String
        Get
            Dim fValue As String = ""
            If Not UserGetLabelDsc("ActivityPlanYear_Term1Cost", fValue) Then
                ' The language key "Term1Cost" carries the English caption "Term 1 Cost" as its
                ' second argument.
                fValue = XperiosLanguage.GetLanguageString("Term1Cost", "Term 1 Cost")
            End If
            Return fValue
        End Get
    End Property
    Public ReadOnly Property ActivityPlanYear_Term1Cost_Visible As Boolean
        Get
            Dim vcValue = UserCodeCheckVisibility("ActivityPlanYear_Term1Cost")
            Dim fValue As Boolean
            Select Case vcValue
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    fValue = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    fValue = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ListView Then
                        ' A cost of exactly 0, from a stored zero or a missing record, hides the
                        ' field in list view. Any non-zero amount, negative included, shows it.
                        fValue = If(ActivityPlanYear_Term1Cost = 0, False, True)
                    Else
                        fValue = True
                    End If
                Case Else
                    fValue = False
            End Select
            Return fValue
        End Get
    End Property
    <VSEditor("tblActivityPlanYear", "Term2Cost")> _
    Public ReadOnly Property ActivityPlanYear_Term2Cost As Decimal
        Get
            If (Bootstrapper.IsDesignMode) Then
                Return 1D
            End If
            ' Reads Term2Cost with the same 0D fallback, so the formatted string is never empty
            ' without an override.
            Return If(ActivityPlanYear_ActivityPlanYearLK?.Term2Cost, 0D)
        End Get
    End Property
    Public ReadOnly Property ActivityPlanYear_Term2Cost_Formatted As String
        Get
            Dim fValue As String = ""
            If Not UserGetFormattedValue("ActivityPlanYear_Term2Cost", fValue) Then
                ' This is the currency string under CurrentCulture. An override from
                ' UserGetFormattedValue for "ActivityPlanYear_Term2Cost" replaces it completely.
                fValue = String.Format("{0:c}", ActivityPlanYear_Term2Cost)
            End If
            Return fValue
        End Get
    End Property
    Public ReadOnly Property ActivityPlanYear_Term2Cost_Label As String
        Get
            Dim fValue As String = ""
            If Not UserGetLabelDsc("ActivityPlanYear_Term2Cost", fValue) Then
                fValue = XperiosLanguage.GetLanguageString("Term2Cost", "Term 2 Cost")
            End If
            Return fValue
        End Get
    End Property
    Public ReadOnly Property ActivityPlanYear_Term2Cost_Visible As Boolean
        Get
            Dim vcValue = UserCodeCheckVisibility("ActivityPlanYear_Term2Cost")
            Dim fValue As Boolean
            Select Case vcValue
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    fValue = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    fValue = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ListView Then
                        ' For example, a Term2Cost of 0.00 gives False in list view, and 12.50
                        ' gives True.
                        fValue = If(ActivityPlanYear_Term2Cost = 0, False, True)
                    Else
                        fValue = True
                    End If
                Case Else
                    fValue = False
            End Select
            Return fValue
        End Get
    End Property
    <VSEditor("tblActivityPlanYear", "Term3Cost")> _
    Public ReadOnly Property ActivityPlanYear_Term3Cost As Decimal
        Get
            If (Bootstrapper.IsDesignMode) Then
                Return 1D
            End If
            ' Term3Cost falls back to 0D when the lookup record or its value is absent.
            Return If(ActivityPlanYear_ActivityPlanYearLK?.Term3Cost, 0D)
        End Get
    End Property
    Public ReadOnly Property ActivityPlanYear_Term3Cost_Formatted As String
        Get
            Dim fValue As String = ""
            If Not UserGetFormattedValue("ActivityPlanYear_Term3Cost", fValue) Then
                ' With no override, a missing Term3Cost record formats as zero in the current
                ' culture's currency, for example "$0.00" under en-US.
                fValue = String.Format("{0:c}", ActivityPlanYear_Term3Cost)
            End If
            Return fValue
        End Get
    End Property
End Class
