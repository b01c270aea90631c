' Supplies read-only display data for an exam session applicant from two lookups on the class:
' PupilID_PupilLK for the doctor and assisted purchase fields, and Remission_RemissionLK for the
' remission fields. None of these getters stores a result, so each read of a value, formatted or
' visible property goes back to the lookup. Each value getter checks Bootstrapper.IsDesignMode
' before it touches a lookup, which lets the designer render with no data. Labels, formatted text
' and visibility first go to user-code hooks keyed by string names, and fall back to language
' strings, built-in formatting and ViewMode rules only when a hook declines.
' Remission_ServiceTypeCategoryGroup is an integer bit set that is turned into a list of names
' joined by " And ".
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class ExamSessionApplicantViewModel

    ''' <summary>
    ''' Each field in this class follows the same pattern: a value read from a lookup, a _Label,
    ''' sometimes a _Formatted, and a _Visible. Visibility asks user code first, and Hide or Show is
    ''' final. Only Notspecified falls through to the built-in rule, which hides an empty value in
    ''' View mode and shows the field in every other mode.
    ''' </summary>
    Public ReadOnly Property PupilID_DoctorsName_Visible As Boolean
        Get
            ' Result is declared without a value, but each of the four Case arms below assigns it,
            ' so the Boolean default is never what gets returned.
            Dim Result As Boolean
            ' The key passed here is the property name without the _Visible suffix. The label and
            ' formatted lookups for the same field use the same key, so renaming a field means
            ' changing all of these strings together.
            Select Case UserCodeCheckVisibility("PupilID_DoctorsName")
                ' Hide from user code wins over everything else, including ViewMode and whether a
                ' doctor name is present.
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Result = False
                ' Show also skips the empty-value test, so user code can keep a field visible in
                ' View mode even when it has no value.
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Result = True
                ' Only this arm applies the built-in rule. A hook that returns Notspecified for
                ' every key leaves all fields on the default behaviour.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Modes other than View never look at the value, so an empty doctor name stays
                    ' visible in them.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' In Visual Basic, comparing a String to "" with = treats Nothing as equal
                        ' to "". So both a missing lookup and a blank name hide the field.
                        If PupilID_DoctorsName = "" Then
                            ' Reached for Nothing as well as "", because the comparison above
                            ' treats both the same.
                            Result = False
                        Else
                            Result = True
                        End If
                    Else
                        ' Every mode other than View lands here, whatever the value holds.
                        Result = True
                    End If
                ' Any visibility value other than the three handled above hides the field.
                Case Else
                    Result = False
            End Select
            ' The result is worked out again on each read, so a change in the lookup shows up the
            ' next time this property is read.
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' The attribute records table tblPupil, column DoctorsSurgery and a maximum length of 256.
    ''' This getter does not trim or check length, so it returns whatever string the lookup holds.
    ''' </summary>
    <VSEditor("tblPupil", "DoctorsSurgery", MaxLength:=256)>
    Public ReadOnly Property PupilID_DoctorsSurgery As String
        Get
            ' Result has no initial value because the design-mode branch and the lookup branch
            ' each assign it before the return.
            Dim Result As String
            ' In the designer there is no lookup, so a fixed placeholder gives the layout sample
            ' text to show.
            If Bootstrapper.IsDesignMode Then
                ' The placeholder is not empty, so the _Visible rule keeps this field shown in the
                ' designer whatever ViewMode is.
                Result = "(DoctorsSurgery Value)"
            Else
                ' The lookup is read once into a local, so the null check and the field read use
                ' the same object.
                Dim Lookup As LKPupilViewModel = PupilID_PupilLK
                ' With no pupil lookup the value is Nothing. The _Visible rule treats that as
                ' empty and hides the field in View mode.
                If Lookup Is Nothing Then
                    ' Nothing is returned here, not "". Callers can therefore tell a missing pupil
                    ' from a blank stored value, although the _Visible rule treats both alike.
                    Result = Nothing
                Else
                    ' The stored value passes through unchanged. A blank string from the lookup
                    ' reaches the _Visible check as "" and hides the field in View mode, the same
                    ' way a missing lookup does.
                    Result = Lookup.DoctorsSurgery
                End If
            End If
            ' PupilID_DoctorsSurgery_Visible calls this getter again when it reaches its View-mode
            ' test, so the lookup is also read once for each such visibility check.
            Return Result
        End Get
    End Property

    Public ReadOnly Property PupilID_DoctorsSurgery_Label As String
        Get
            ' Result is the variable handed to UserGetLabelDsc. When that call returns False,
            ' whatever Result holds at that point is replaced by the language string.
            Dim Result As String = ""
            ' A label supplied by user code takes precedence. Otherwise the language string keyed
            ' "DoctorsSurgery" is used, with the English text as its default.
            If Not UserGetLabelDsc("PupilID_DoctorsSurgery", Result) Then
                ' The language key is the column name without the PupilID_ prefix, while the
                ' user-code key keeps the prefix. Another property built on the same
                ' DoctorsSurgery column would share this translation but not this user-code
                ' override.
                Result = XperiosLanguage.GetLanguageString("DoctorsSurgery", "Doctors Surgery")
            End If
            ' The label depends on neither ViewMode, design mode nor the lookup, so it is the same
            ' whether the field has a value or not.
            Return Result
        End Get
    End Property

    Public ReadOnly Property PupilID_DoctorsSurgery_Visible As Boolean
        Get
            Dim Result As Boolean
            ' The rule is the same as in PupilID_DoctorsName_Visible. Only this key and the value
            ' property tested below are specific to the field.
            Select Case UserCodeCheckVisibility("PupilID_DoctorsSurgery")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Nothing and "" both count as empty here, as in the other string fields.
                        If PupilID_DoctorsSurgery = "" Then
                            ' In View mode a missing pupil lookup ends here, because the value
                            ' getter returns Nothing for it.
                            Result = False
                        Else
                            Result = True
                        End If
                    Else
                        Result = True
                    End If
                ' Every _Visible getter in this file ends with the same Case Else, so an unhandled
                ' visibility value hides the field in every case.
                Case Else
                    Result = False
            End Select
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' This field has the same shape as DoctorsSurgery, with a limit of 1000 recorded on the
    ''' attribute. The getter returns the lookup string untouched, so line breaks stored in an
    ''' address come through unchanged.
    ''' </summary>
    <VSEditor("tblPupil", "DoctorsAddress", MaxLength:=1000)>
    Public ReadOnly Property PupilID_DoctorsAddress As String
        Get
            Dim Result As String
            If Bootstrapper.IsDesignMode Then
                Result = "(DoctorsAddress Value)"
            Else
                ' This reads PupilID_PupilLK, the same lookup the other PupilID_ fields here use,
                ' so one missing pupil empties all of them at once.
                Dim Lookup As LKPupilViewModel = PupilID_PupilLK
                If Lookup Is Nothing Then
                    Result = Nothing
                Else
                    Result = Lookup.DoctorsAddress
                End If
            End If
            ' The value returned here is what the View-mode emptiness test in
            ' PupilID_DoctorsAddress_Visible compares with "".
            Return Result
        End Get
    End Property

    Public ReadOnly Property PupilID_DoctorsAddress_Label As String
        Get
            Dim Result As String = ""
            ' User code is asked with the full property name "PupilID_DoctorsAddress", not the
            ' bare column name.
            If Not UserGetLabelDsc("PupilID_DoctorsAddress", Result) Then
                ' The language key is DoctorsAddress. Its default text differs from the key only
                ' by the added space.
                Result = XperiosLanguage.GetLanguageString("DoctorsAddress", "Doctors Address")
            End If
            Return Result
        End Get
    End Property

    Public ReadOnly Property PupilID_DoctorsAddress_Visible As Boolean
        Get
            Dim Result As Boolean
            Select Case UserCodeCheckVisibility("PupilID_DoctorsAddress")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' An address made only of spaces is not equal to "", so it keeps the field
                        ' visible in View mode.
                        If PupilID_DoctorsAddress = "" Then
                            Result = False
                        Else
                            Result = True
                        End If
                    Else
                        ' Edit and other modes show the address field even when no pupil is
                        ' loaded.
                        Result = True
                    End If
                Case Else
                    Result = False
            End Select
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' MaxLength 20 is recorded on the attribute. The number is held as a String, so leading zeros,
    ''' spaces and symbols such as + are kept exactly as stored.
    ''' </summary>
    <VSEditor("tblPupil", "DoctorsTelNo", MaxLength:=20)>
    Public ReadOnly Property PupilID_DoctorsTelNo As String
        Get
            Dim Result As String
            If Bootstrapper.IsDesignMode Then
                Result = "(DoctorsTelNo Value)"
            Else
                Dim Lookup As LKPupilViewModel = PupilID_PupilLK
                If Lookup Is Nothing Then
                    Result = Nothing
                Else
                    ' The telephone text is passed on as stored. Nothing here normalises or
                    ' validates its format.
                    Result = Lookup.DoctorsTelNo
                End If
            End If
            Return Result
        End Get
    End Property

    Public ReadOnly Property PupilID_DoctorsTelNo_Label As String
        Get
            Dim Result As String = ""
            If Not UserGetLabelDsc("PupilID_DoctorsTelNo", Result) Then
                ' The language key is DoctorsTelNo, with "Doctors Tel No" as the default text.
                Result = XperiosLanguage.GetLanguageString("DoctorsTelNo", "Doctors Tel No")
            End If
            Return Result
        End Get
    End Property

    Public ReadOnly Property PupilID_DoctorsTelNo_Visible As Boolean
        Get
            Dim Result As Boolean
            Select Case UserCodeCheckVisibility("PupilID_DoctorsTelNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' The test is on the raw string, so a number stored as "0" or "-" counts
                        ' as present and shows.
                        If PupilID_DoctorsTelNo = "" Then
                            Result = False
                        Else
                            Result = True
                        End If
                    Else
                        ' Outside View mode an empty telephone number still shows its field.
                        Result = True
                    End If
                Case Else
                    Result = False
            End Select
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' The attribute carries no MaxLength, unlike the text fields above, because the value is a
    ''' date.
    ''' </summary>
    <VSEditor("tblPupil", "AssistedPurchaseDate")>
    Public ReadOnly Property PupilID_AssistedPurchaseDate As Nullable(Of DateTime)
        Get
            ' A Nullable(Of DateTime) starts as Nothing. Both branches below still assign it
            ' explicitly.
            Dim Result As Nullable(Of DateTime)
            ' The designer branch never touches PupilID_PupilLK, so the designer needs no pupil
            ' data.
            If Bootstrapper.IsDesignMode Then
                ' Design mode returns a fixed date so the formatted property and the date field
                ' have something to show.
                Result = CDate("01-Jan-2000")
            Else
                Dim Lookup As LKPupilViewModel = PupilID_PupilLK
                If Lookup Is Nothing Then
                    ' With no pupil lookup the date is Nothing, so the formatted text is "" and
                    ' the field is hidden in View mode.
                    Result = Nothing
                Else
                    ' Whatever the lookup holds is returned unchanged, including any time-of-day
                    ' part. The formatted property drops the time, because its pattern has only
                    ' day, month and year.
                    Result = Lookup.AssistedPurchaseDate
                End If
            End If
            Return Result
        End Get
    End Property

    Public ReadOnly Property PupilID_AssistedPurchaseDate_Formatted As String
        Get
            ' Result starts as "". When user code declines and there is no date, nothing below
            ' assigns it again, so "" is what returns.
            Dim Result As String = ""
            ' User code may supply the whole formatted text. The date is formatted here only when
            ' user code declines.
            If Not UserGetFormattedValue("PupilID_AssistedPurchaseDate", Result) Then
                ' Without a date the result stays "", never a formatted default date.
                If PupilID_AssistedPurchaseDate.HasValue Then
                    ' The UI culture is used, so the month abbreviation follows the display
                    ' language, and the year has two digits. In an English culture, 1 January 2000
                    ' shows as "01-Jan-00".
                    Result = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", PupilID_AssistedPurchaseDate)
                End If
            End If
            ' On the formatting path the date property is read twice, once for HasValue and once
            ' as the format argument, and each read goes back to the lookup.
            Return Result
        End Get
    End Property

    Public ReadOnly Property PupilID_AssistedPurchaseDate_Label As String
        Get
            Dim Result As String = ""
            ' The user-code key is PupilID_AssistedPurchaseDate and the language key is
            ' AssistedPurchaseDate.
            If Not UserGetLabelDsc("PupilID_AssistedPurchaseDate", Result) Then
                Result = XperiosLanguage.GetLanguageString("AssistedPurchaseDate", "Assisted Purchase Date")
            End If
            Return Result
        End Get
    End Property

    Public ReadOnly Property PupilID_AssistedPurchaseDate_Visible As Boolean
        Get
            Dim Result As Boolean
            ' This rule looks at the raw date, not at the _Formatted text. A date that user code
            ' formats as "" therefore still keeps the field visible in View mode.
            Select Case UserCodeCheckVisibility("PupilID_AssistedPurchaseDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' A nullable date is tested with HasValue instead of a comparison with "",
                        ' so only a missing date hides the field.
                        If Not PupilID_AssistedPurchaseDate.HasValue Then
                            ' Reached in View mode both for a missing pupil lookup and for a pupil
                            ' with no stored date.
                            Result = False
                        Else
                            Result = True
                        End If
                    Else
                        Result = True
                    End If
                Case Else
                    Result = False
            End Select
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' Remission fields come from tblRemission according to their attributes. This short
    ''' description has a MaxLength of 50.
    ''' </summary>
    <VSEditor("tblRemission", "RemissionDsc", MaxLength:=50)>
    Public ReadOnly Property Remission_RemissionDsc As String
        Get
            Dim Result As String
            If Bootstrapper.IsDesignMode Then
                Result = "(RemissionDsc Value)"
            Else
                ' Remission_RemissionLK is separate from PupilID_PupilLK, so the remission fields
                ' can be empty while the pupil fields hold values, or the reverse.
                Dim Lookup As LKRemissionViewModel = Remission_RemissionLK
                If Lookup Is Nothing Then
                    ' With no remission, each Remission_ text field here returns Nothing, and the
                    ' numeric and flag fields return 0 or False.
                    Result = Nothing
                Else
                    Result = Lookup.RemissionDsc
                End If
            End If
            ' The _Visible and label getters for this field do not check design mode. Only this
            ' getter swaps in the placeholder.
            Return Result
        End Get
    End Property

    Public ReadOnly Property Remission_RemissionDsc_Label As String
        Get
            Dim Result As String = ""
            If Not UserGetLabelDsc("Remission_RemissionDsc", Result) Then
                ' The language key is RemissionDsc, but its default text is just "Remission", so
                ' the label does not simply echo the column name.
                Result = XperiosLanguage.GetLanguageString("RemissionDsc", "Remission")
            End If
            Return Result
        End Get
    End Property

    Public ReadOnly Property Remission_RemissionDsc_Visible As Boolean
        Get
            Dim Result As Boolean
            Select Case UserCodeCheckVisibility("Remission_RemissionDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Nothing from a missing remission and a blank description both hide the
                        ' field in View mode.
                        If Remission_RemissionDsc = "" Then
                            Result = False
                        Else
                            Result = True
                        End If
                    Else
                        Result = True
                    End If
                Case Else
                    Result = False
            End Select
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' MaxLength 500 here, ten times the 50 of the short description.
    ''' </summary>
    <VSEditor("tblRemission", "RemissionFullDsc", MaxLength:=500)>
    Public ReadOnly Property Remission_RemissionFullDsc As String
        Get
            Dim Result As String
            If Bootstrapper.IsDesignMode Then
                Result = "(RemissionFullDsc Value)"
            Else
                Dim Lookup As LKRemissionViewModel = Remission_RemissionLK
                If Lookup Is Nothing Then
                    Result = Nothing
                Else
                    ' The full description is read from the same remission lookup as the short
                    ' one, so both appear or vanish together when the lookup is missing.
                    Result = Lookup.RemissionFullDsc
                End If
            End If
            Return Result
        End Get
    End Property

    Public ReadOnly Property Remission_RemissionFullDsc_Label As String
        Get
            Dim Result As String = ""
            If Not UserGetLabelDsc("Remission_RemissionFullDsc", Result) Then
                ' The default text "Remission Full" drops the Dsc suffix, as the short description
                ' label does.
                Result = XperiosLanguage.GetLanguageString("RemissionFullDsc", "Remission Full")
            End If
            Return Result
        End Get
    End Property

    Public ReadOnly Property Remission_RemissionFullDsc_Visible As Boolean
        Get
            Dim Result As Boolean
            Select Case UserCodeCheckVisibility("Remission_RemissionFullDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' This test is independent of the short description, so a remission with
                        ' only a full description still shows this field in View mode.
                        If Remission_RemissionFullDsc = "" Then
                            Result = False
                        Else
                            Result = True
                        End If
                    Else
                        Result = True
                    End If
                Case Else
                    Result = False
            End Select
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' MaxLength 1 matches the one-character codes "P" and "V" that _Formatted recognises.
    ''' </summary>
    <VSEditor("tblRemission", "RemissionType", MaxLength:=1)>
    Public ReadOnly Property Remission_RemissionType As String
        Get
            Dim Result As String
            If Bootstrapper.IsDesignMode Then
                ' "P" is one of the two mapped codes, so the designer shows "Percentage
                ' Remission".
                Result = "P"
            Else
                Dim Lookup As LKRemissionViewModel = Remission_RemissionLK
                If Lookup Is Nothing Then
                    ' This Nothing reaches the Is Nothing test in _Formatted before the Select
                    ' Case runs.
                    Result = Nothing
                Else
                    ' The code is passed on unchanged. A stored "P " with a trailing space is not
                    ' "P", so _Formatted shows "" for it while _Visible still shows the field.
                    Result = Lookup.RemissionType
                End If
            End If
            Return Result
        End Get
    End Property

    Public ReadOnly Property Remission_RemissionType_Formatted As String
        Get
            Dim Result As String = ""
            ' When user code returns True, its text is used even for a code that the Select below
            ' would not map.
            If Not UserGetFormattedValue("Remission_RemissionType", Result) Then
                ' A missing type yields "" before the code mapping is reached.
                If Remission_RemissionType Is Nothing Then
                    ' This gives the same "" that Case Else would, so a missing code and an
                    ' unknown code look the same.
                    Result = ""
                Else
                    ' Only the exact codes "P" and "V" are mapped. Their text is fixed English and
                    ' does not go through XperiosLanguage, unlike the labels. Any other code,
                    ' including "", shows as "".
                    Select Case Remission_RemissionType
                        ' "P" maps to "Percentage Remission", which matches the
                        ' PercentageRemission option below.
                        Case "P"
                            Result = "Percentage Remission"
                        ' "V" maps to "Value Remission", which matches the ValueRemission option
                        ' below.
                        Case "V"
                            Result = "Value Remission"
                        ' The empty string "" and any longer or lowercase-looking code that is not
                        ' exactly "P" or "V" end here.
                        Case Else
                            Result = ""
                    End Select
                End If
            End If
            Return Result
        End Get
    End Property

    Public ReadOnly Property Remission_RemissionType_Label As String
        Get
            Dim Result As String = ""
            ' The label, like the mapped text, does not depend on the current code.
            If Not UserGetLabelDsc("Remission_RemissionType", Result) Then
                Result = XperiosLanguage.GetLanguageString("RemissionType", "Remission Type")
            End If
            Return Result
        End Get
    End Property

    Public ReadOnly Property Remission_RemissionType_Visible As Boolean
        Get
            Dim Result As Boolean
            ' The key is the value property name. The two option getters below use longer keys
            ' built on it.
            Select Case UserCodeCheckVisibility("Remission_RemissionType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' The field is hidden in View mode only when the code is Nothing or "". An
                        ' unmapped code such as "X" keeps the field visible with an empty
                        ' formatted value.
                        If Remission_RemissionType = "" Then
                            ' In View mode both a missing remission and a stored "" hide the type
                            ' field.
                            Result = False
                        Else
                            Result = True
                        End If
                    Else
                        Result = True
                    End If
                Case Else
                    Result = False
            End Select
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' This is the visibility of the "P" choice on its own, keyed
    ''' Remission_RemissionType_PercentageRemission. It is independent of
    ''' Remission_RemissionType_Visible, so the option can show while the field itself is hidden.
    ''' </summary>
    Public ReadOnly Property Remission_RemissionType_PercentageRemission_Visible As Boolean
        Get
            Dim Result As Boolean
            ' This option has no empty-value rule and does not depend on the current type. Unless
            ' user code hides it, it shows even when the type is "V" or missing.
            Select Case UserCodeCheckVisibility("Remission_RemissionType_PercentageRemission")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Notspecified shows the option in every ViewMode, unlike the field-level
                    ' rule.
                    Result = True
                Case Else
                    Result = False
            End Select
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' This is the counterpart for the "V" code, keyed Remission_RemissionType_ValueRemission, with
    ''' the same default of being shown.
    ''' </summary>
    Public ReadOnly Property Remission_RemissionType_ValueRemission_Visible As Boolean
        Get
            Dim Result As Boolean
            Select Case UserCodeCheckVisibility("Remission_RemissionType_ValueRemission")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Without a user-code decision this option shows even when the current code is
                    ' "P".
                    Result = True
                Case Else
                    Result = False
            End Select
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' The value is a Single, so it cannot hold Nothing. A missing remission and a stored 0 look
    ''' alike to every getter below.
    ''' </summary>
    <VSEditor("tblRemission", "RemissionValue")>
    Public ReadOnly Property Remission_RemissionValue As Single
        Get
            Dim Result As Single
            ' The designer branch skips Remission_RemissionLK entirely.
            If Bootstrapper.IsDesignMode Then
                ' The design value 1.0F formats as "1" and counts as non-zero, so the field shows
                ' in the designer.
                Result = 1.0F
            Else
                Dim Lookup As LKRemissionViewModel = Remission_RemissionLK
                If Lookup Is Nothing Then
                    ' With no remission lookup the value is 0. It formats as "0" and is hidden in
                    ' View mode.
                    Result = 0.0F
                Else
                    ' The stored number is returned as is. No rounding or sign check happens here.
                    Result = Lookup.RemissionValue
                End If
            End If
            Return Result
        End Get
    End Property

    Public ReadOnly Property Remission_RemissionValue_Formatted As String
        Get
            Dim Result As String = ""
            ' No percentage sign or currency symbol is added, whatever Remission_RemissionType
            ' holds. A value of 10 shows as "10" for both "P" and "V".
            If Not UserGetFormattedValue("Remission_RemissionValue", Result) Then
                ' No format provider is passed, so the current culture picks the decimal
                ' separator. For example, 12.5 shows as "12.5" or "12,5" depending on that
                ' culture.
                Result = String.Format("{0}", Remission_RemissionValue)
            End If
            ' The built-in path never returns "". Even a missing remission produces digits.
            Return Result
        End Get
    End Property

    Public ReadOnly Property Remission_RemissionValue_Label As String
        Get
            Dim Result As String = ""
            If Not UserGetLabelDsc("Remission_RemissionValue", Result) Then
                ' The language key is RemissionValue, with "Remission Value" as the default text.
                Result = XperiosLanguage.GetLanguageString("RemissionValue", "Remission Value")
            End If
            Return Result
        End Get
    End Property

    Public ReadOnly Property Remission_RemissionValue_Visible As Boolean
        Get
            Dim Result As Boolean
            ' The user-code key matches the value property name, the same as for the other
            ' Remission_ fields.
            Select Case UserCodeCheckVisibility("Remission_RemissionValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' A stored remission value of 0 is handled the same as a missing remission
                        ' and is hidden in View mode.
                        If Remission_RemissionValue = 0 Then
                            ' Only an exact 0 hides the field. A small value such as 0.001, or any
                            ' negative value, keeps the field visible.
                            Result = False
                        Else
                            Result = True
                        End If
                    Else
                        Result = True
                    End If
                Case Else
                    Result = False
            End Select
            Return Result
        End Get
    End Property

    <VSEditor("tblRemission", "AvailableOnline")>
    Public ReadOnly Property Remission_AvailableOnline As Boolean
        Get
            Dim Result As Boolean
            If Bootstrapper.IsDesignMode Then
                ' In the designer the flag reads False, the same as a missing remission.
                Result = False
            Else
                Dim Lookup As LKRemissionViewModel = Remission_RemissionLK
                If Lookup Is Nothing Then
                    ' A missing lookup reads as False, the same as a stored False, and the field
                    ' still shows.
                    Result = False
                Else
                    ' The stored flag is returned directly. There is no tri-state here.
                    Result = Lookup.AvailableOnline
                End If
            End If
            Return Result
        End Get
    End Property

    Public ReadOnly Property Remission_AvailableOnline_Label As String
        Get
            Dim Result As String = ""
            If Not UserGetLabelDsc("Remission_AvailableOnline", Result) Then
                ' The language key AvailableOnline matches the column name, with "Available
                ' Online" as the default text.
                Result = XperiosLanguage.GetLanguageString("AvailableOnline", "Available Online")
            End If
            Return Result
        End Get
    End Property

    Public ReadOnly Property Remission_AvailableOnline_Visible As Boolean
        Get
            Dim Result As Boolean
            Select Case UserCodeCheckVisibility("Remission_AvailableOnline")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Both branches show the field. A Boolean has no empty state, so a False flag
                    ' is displayed in View mode rather than hidden.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        Result = True
                    Else
                        Result = True
                    End If
                Case Else
                    Result = False
            End Select
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' This follows the same pattern as AvailableOnline: a value, a label, and a visibility that
    ''' shows the flag unless user code says Hide.
    ''' </summary>
    <VSEditor("tblRemission", "AvailableForSchoolsPortal")>
    Public ReadOnly Property Remission_AvailableForSchoolsPortal As Boolean
        Get
            Dim Result As Boolean
            If Bootstrapper.IsDesignMode Then
                Result = False
            Else
                Dim Lookup As LKRemissionViewModel = Remission_RemissionLK
                If Lookup Is Nothing Then
                    ' A missing remission reads as False here too.
                    Result = False
                Else
                    Result = Lookup.AvailableForSchoolsPortal
                End If
            End If
            Return Result
        End Get
    End Property

    Public ReadOnly Property Remission_AvailableForSchoolsPortal_Label As String
        Get
            Dim Result As String = ""
            If Not UserGetLabelDsc("Remission_AvailableForSchoolsPortal", Result) Then
                ' The default text "Available For Schools Portal" is the column name with spaces
                ' added.
                Result = XperiosLanguage.GetLanguageString("AvailableForSchoolsPortal", "Available For Schools Portal")
            End If
            Return Result
        End Get
    End Property

    Public ReadOnly Property Remission_AvailableForSchoolsPortal_Visible As Boolean
        Get
            Dim Result As Boolean
            Select Case UserCodeCheckVisibility("Remission_AvailableForSchoolsPortal")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' As with AvailableOnline, both ViewMode branches give True, so only user
                        ' code can hide this flag.
                        Result = True
                    Else
                        Result = True
                    End If
                Case Else
                    Result = False
            End Select
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' RequestEvidence follows the same Boolean pattern. Only its lookup member and string keys
    ''' differ.
    ''' </summary>
    <VSEditor("tblRemission", "RequestEvidence")>
    Public ReadOnly Property Remission_RequestEvidence As Boolean
        Get
            Dim Result As Boolean
            If Bootstrapper.IsDesignMode Then
                Result = False
            Else
                Dim Lookup As LKRemissionViewModel = Remission_RemissionLK
                If Lookup Is Nothing Then
                    Result = False
                Else
                    ' A stored True or False comes straight from the remission lookup.
                    Result = Lookup.RequestEvidence
                End If
            End If
            Return Result
        End Get
    End Property

    Public ReadOnly Property Remission_RequestEvidence_Label As String
        Get
            Dim Result As String = ""
            If Not UserGetLabelDsc("Remission_RequestEvidence", Result) Then
                ' The language key is RequestEvidence, with "Request Evidence" as the default
                ' text.
                Result = XperiosLanguage.GetLanguageString("RequestEvidence", "Request Evidence")
            End If
            Return Result
        End Get
    End Property

    Public ReadOnly Property Remission_RequestEvidence_Visible As Boolean
        Get
            Dim Result As Boolean
            Select Case UserCodeCheckVisibility("Remission_RequestEvidence")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' In View mode a False flag is shown, not hidden, the same as the other
                        ' Boolean flags.
                        Result = True
                    Else
                        Result = True
                    End If
                Case Else
                    Result = False
            End Select
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' The value is a Nullable(Of Guid), so, unlike the flags, a missing remission (Nothing) can be
    ''' told apart from a stored value.
    ''' </summary>
    <VSEditor("tblRemission", "Funding")>
    Public ReadOnly Property Remission_Funding As Nullable(Of Guid)
        Get
            ' Result starts as Nothing, and both branches below assign it.
            Dim Result As Nullable(Of Guid)
            ' Design mode returns a non-null value, so the Funding field counts as present in the
            ' designer.
            If Bootstrapper.IsDesignMode Then
                Result = Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim Lookup As LKRemissionViewModel = Remission_RemissionLK
                If Lookup Is Nothing Then
                    ' This Nothing hides the field in View mode through the HasValue test in
                    ' Remission_Funding_Visible.
                    Result = Nothing
                Else
                    Result = Lookup.Funding
                End If
            End If
            Return Result
        End Get
    End Property

    Public ReadOnly Property Remission_Funding_Label As String
        Get
            Dim Result As String = ""
            If Not UserGetLabelDsc("Remission_Funding", Result) Then
                ' Here the language key and the default text are both "Funding".
                Result = XperiosLanguage.GetLanguageString("Funding", "Funding")
            End If
            Return Result
        End Get
    End Property

    Public ReadOnly Property Remission_Funding_Visible As Boolean
        Get
            Dim Result As Boolean
            Select Case UserCodeCheckVisibility("Remission_Funding")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Only a missing Funding hides the field. Any stored value counts as
                        ' present.
                        If Not Remission_Funding.HasValue Then
                            Result = False
                        Else
                            Result = True
                        End If
                    Else
                        Result = True
                    End If
                Case Else
                    Result = False
            End Select
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' The value is an Integer bit set. Remission_ServiceTypeCategoryGroup_Formatted shows which
    ''' bits have names.
    ''' </summary>
    <VSEditor("tblRemission", "ServiceTypeCategoryGroup")>
    Public ReadOnly Property Remission_ServiceTypeCategoryGroup As Integer
        Get
            Dim Result As Integer
            If Bootstrapper.IsDesignMode Then
                ' The design value 1 has only the Centre Tuition bit set, so the designer shows
                ' "Centre Tuition".
                Result = 1
            Else
                Dim Lookup As LKRemissionViewModel = Remission_RemissionLK
                If Lookup Is Nothing Then
                    ' With no remission lookup the value is 0. It formats as "" and hides the
                    ' field in View mode.
                    Result = 0
                Else
                    ' The stored integer is passed through unchanged, including bits that have no
                    ' name below.
                    Result = Lookup.ServiceTypeCategoryGroup
                End If
            End If
            Return Result
        End Get
    End Property

    Public ReadOnly Property Remission_ServiceTypeCategoryGroup_Formatted As String
        Get
            ' Result has to start as "" because each flag below adds " And " only when Result
            ' already holds a name.
            Dim Result As String = ""
            ' When user code returns True, its text replaces the whole flag list and none of the
            ' bit tests below run.
            If Not UserGetFormattedValue("Remission_ServiceTypeCategoryGroup", Result) Then
                ' The value is a bit set, tested one flag at a time. Names are appended in the
                ' order of these checks, not in bit order. For example, 129 (1 + 128) gives
                ' "Centre Tuition And Exams" and 6 (2 + 4) gives "School Tuition And HomeTuition".
                ' Bits other than 1, 2, 4, 8, 16, 32, 64, 128 and 256 add nothing, so 512 gives
                ' "". A negative value such as -1 has every bit set and lists all nine names.
                If (Remission_ServiceTypeCategoryGroup And 1) <> 0 Then
                    ' The separator goes in front of each name except the first one added, so the
                    ' result never has a leading or trailing " And ".
                    If Result <> "" Then
                        Result &= " And "
                    End If
                    Result &= "Centre Tuition"
                End If
                ' This bit is checked second, so when 1 and 128 are both set, Exams comes directly
                ' after Centre Tuition.
                If (Remission_ServiceTypeCategoryGroup And 128) <> 0 Then
                    If Result <> "" Then
                        Result &= " And "
                    End If
                    Result &= "Exams"
                End If
                ' Bit 16 is tested third even though it is lower than 128. For example, 18 (16 +
                ' 2) gives "Resource Hire And School Tuition".
                If (Remission_ServiceTypeCategoryGroup And 16) <> 0 Then
                    If Result <> "" Then
                        Result &= " And "
                    End If
                    Result &= "Resource Hire"
                End If
                ' Bit 2 is School Tuition. On its own, 2 gives "School Tuition".
                If (Remission_ServiceTypeCategoryGroup And 2) <> 0 Then
                    If Result <> "" Then
                        Result &= " And "
                    End If
                    Result &= "School Tuition"
                End If
                ' 258 (256 + 2) gives "School Tuition And Studies", because 2 is tested before
                ' 256.
                If (Remission_ServiceTypeCategoryGroup And 256) <> 0 Then
                    If Result <> "" Then
                        Result &= " And "
                    End If
                    Result &= "Studies"
                End If
                ' Bit 32 is Auditions. For example, 33 (32 + 1) gives "Centre Tuition And
                ' Auditions".
                If (Remission_ServiceTypeCategoryGroup And 32) <> 0 Then
                    If Result <> "" Then
                        Result &= " And "
                    End If
                    Result &= "Auditions"
                End If
                ' "HomeTuition" has no space, unlike the other two tuition names, and it is
                ' appended exactly as written.
                If (Remission_ServiceTypeCategoryGroup And 4) <> 0 Then
                    If Result <> "" Then
                        Result &= " And "
                    End If
                    Result &= "HomeTuition"
                End If
                ' Bit 64 is Events. For example, 96 (64 + 32) gives "Auditions And Events".
                If (Remission_ServiceTypeCategoryGroup And 64) <> 0 Then
                    If Result <> "" Then
                        Result &= " And "
                    End If
                    Result &= "Events"
                End If
                ' Bit 8 is tested last, so Group Membership always ends the list when its bit is
                ' set. For example, 9 (8 + 1) gives "Centre Tuition And Group Membership".
                If (Remission_ServiceTypeCategoryGroup And 8) <> 0 Then
                    If Result <> "" Then
                        Result &= " And "
                    End If
                    Result &= "Group Membership"
                End If
            End If
            ' When user code declines, each of the nine tests reads
            ' Remission_ServiceTypeCategoryGroup again, so the lookup is consulted nine times per
            ' call.
            Return Result
        End Get
    End Property

    Public ReadOnly Property Remission_ServiceTypeCategoryGroup_Label As String
        Get
            Dim Result As String = ""
            If Not UserGetLabelDsc("Remission_ServiceTypeCategoryGroup", Result) Then
                ' The label is a single text for the whole bit set and does not change with which
                ' bits are set.
                Result = XperiosLanguage.GetLanguageString("ServiceTypeCategoryGroup", "Service Type Category Group")
            End If
            Return Result
        End Get
    End Property

    Public ReadOnly Property Remission_ServiceTypeCategoryGroup_Visible As Boolean
        Get
            Dim Result As Boolean
            Select Case UserCodeCheckVisibility("Remission_ServiceTypeCategoryGroup")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Only 0 hides the field in View mode. A value with only unnamed bits,
                        ' such as 512, stays visible with an empty formatted value.
                        If Remission_ServiceTypeCategoryGroup = 0 Then
                            ' Only 0 hides the field here, and 0 covers both a stored 0 and a
                            ' missing remission.
                            Result = False
                        Else
                            Result = True
                        End If
                    Else
                        Result = True
                    End If
                Case Else
                    Result = False
            End Select
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' This is one of nine per-flag visibility getters, one for each name in _Formatted. This one
    ''' goes with bit 1.
    ''' </summary>
    Public ReadOnly Property Remission_ServiceTypeCategoryGroup_CentreTuition_Visible As Boolean
        Get
            Dim Result As Boolean
            ' Per-flag visibility ignores whether that bit is set in the current value. Only user
            ' code can hide an individual flag.
            Select Case UserCodeCheckVisibility("Remission_ServiceTypeCategoryGroup_CentreTuition")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Notspecified shows the flag in every ViewMode, with no emptiness test.
                    Result = True
                Case Else
                    Result = False
            End Select
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' This getter goes with bit 128, named Exams in the formatted text.
    ''' </summary>
    Public ReadOnly Property Remission_ServiceTypeCategoryGroup_Exams_Visible As Boolean
        Get
            Dim Result As Boolean
            Select Case UserCodeCheckVisibility("Remission_ServiceTypeCategoryGroup_Exams")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Result = True
                Case Else
                    Result = False
            End Select
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' This getter goes with bit 16, named Resource Hire in the formatted text. Its key drops the
    ''' space.
    ''' </summary>
    Public ReadOnly Property Remission_ServiceTypeCategoryGroup_ResourceHire_Visible As Boolean
        Get
            Dim Result As Boolean
            Select Case UserCodeCheckVisibility("Remission_ServiceTypeCategoryGroup_ResourceHire")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Result = True
                Case Else
                    Result = False
            End Select
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' This getter goes with bit 2, named School Tuition in the formatted text.
    ''' </summary>
    Public ReadOnly Property Remission_ServiceTypeCategoryGroup_SchoolTuition_Visible As Boolean
        Get
            Dim Result As Boolean
            Select Case UserCodeCheckVisibility("Remission_ServiceTypeCategoryGroup_SchoolTuition")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Result = True
                Case Else
                    Result = False
            End Select
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' This getter goes with bit 256, named Studies in the formatted text.
    ''' </summary>
    Public ReadOnly Property Remission_ServiceTypeCategoryGroup_Studies_Visible As Boolean
        Get
            Dim Result As Boolean
            Select Case UserCodeCheckVisibility("Remission_ServiceTypeCategoryGroup_Studies")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Result = True
                Case Else
                    Result = False
            End Select
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' This getter goes with bit 32, named Auditions in the formatted text.
    ''' </summary>
    Public ReadOnly Property Remission_ServiceTypeCategoryGroup_Auditions_Visible As Boolean
        Get
            Dim Result As Boolean
            Select Case UserCodeCheckVisibility("Remission_ServiceTypeCategoryGroup_Auditions")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Result = True
                Case Else
                    Result = False
            End Select
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' This getter goes with bit 4. Its key uses HomeTuition, spelled the same as the display text.
    ''' </summary>
    Public ReadOnly Property Remission_ServiceTypeCategoryGroup_HomeTuition_Visible As Boolean
        Get
            Dim Result As Boolean
            Select Case UserCodeCheckVisibility("Remission_ServiceTypeCategoryGroup_HomeTuition")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Result = True
                Case Else
                    Result = False
            End Select
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' This getter goes with bit 64, named Events in the formatted text.
    ''' </summary>
    Public ReadOnly Property Remission_ServiceTypeCategoryGroup_Events_Visible As Boolean
        Get
            Dim Result As Boolean
            Select Case UserCodeCheckVisibility("Remission_ServiceTypeCategoryGroup_Events")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Result = True
                Case Else
                    Result = False
            End Select
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' This getter goes with bit 8. The key GroupMembership has no space, although the display text
    ''' "Group Membership" has one.
    ''' </summary>
    Public ReadOnly Property Remission_ServiceTypeCategoryGroup_GroupMembership_Visible As Boolean
        Get
            Dim Result As Boolean
            Select Case UserCodeCheckVisibility("Remission_ServiceTypeCategoryGroup_GroupMembership")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Result = True
                Case Else
                    Result = False
            End Select
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' ServiceType is a Nullable(Of Guid) from tblRemission.ServiceType, separate from the
    ''' ServiceTypeCategoryGroup bit set.
    ''' </summary>
    <VSEditor("tblRemission", "ServiceType")>
    Public ReadOnly Property Remission_ServiceType As Nullable(Of Guid)
        Get
            Dim Result As Nullable(Of Guid)
            If Bootstrapper.IsDesignMode Then
                Result = Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' ServiceType reads from the same remission lookup as the other Remission_ fields,
                ' so it is Nothing whenever that lookup is missing.
                Dim Lookup As LKRemissionViewModel = Remission_RemissionLK
                If Lookup Is Nothing Then
                    Result = Nothing
                Else
                    ' The Guid is returned as stored. Nothing here maps it to a name.
                    Result = Lookup.ServiceType
                End If
            End If
            Return Result
        End Get
    End Property

    Public ReadOnly Property Remission_ServiceType_Label As String
        Get
            Dim Result As String = ""
            If Not UserGetLabelDsc("Remission_ServiceType", Result) Then
                ' The language key is ServiceType, with "Service Type" as the default text.
                Result = XperiosLanguage.GetLanguageString("ServiceType", "Service Type")
            End If
            Return Result
        End Get
    End Property

End Class
