' Exposes teacher record fields as bindable view-model properties: DBS form dates, DfEENo, DOB,
' emergency contact details and an EWC registration category held as bit flags. Each field comes
' with companion _Label, _ToolTip and _Visible properties, and dates also get _Formatted and
' _IsChecked. Getters read from ItemModel when it exists, otherwise by name from
' LKTeacherViewModel, and return fixed placeholders in design mode. Setters write only into
' ItemModel through ChangePropertyValue. They raise PropertyChanged for the field and its
' dependent companions only when a change is reported, then call PropertyModified in every case.
' User-level hooks (UserCodeCheckVisibility, UserGetLabelDsc, UserDefinedToolTip,
' UserGetFormattedValue) are consulted before the XperiosLanguage strings and built-in defaults.
Imports System.ComponentModel
Imports Tortenix.Xperios.TortenixCoreEnums
Imports Tortenix.Xperios.Models

Partial Public Class TeacherViewModel

    ''' <summary>
    ''' The user-code setting wins: Hide returns False and Show returns True. With no setting, the
    ''' field is hidden only in Edit mode while DBSCheckSubmit is Nothing, and every other view mode
    ''' shows it.
    ''' </summary>
    Public ReadOnly Property DBSCheckSubmit_Visible As Boolean
        Get
            Dim enumResult As CheckVisibilityEnum = UserCodeCheckVisibility("DBSCheckSubmit")
            Select enumResult
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.Edit Then
                        If DBSCheckSubmit Is Nothing Then Return False
                    End If
                    Return True
            End Select
            ' Reached only when UserCodeCheckVisibility returns a value outside the three handled
            ' cases, and such a value hides the field.
            Return False
        End Get
    End Property
    ''' <summary>
    ''' A non-empty user-defined tooltip is used as is. Otherwise the localized string keyed
    ''' "DBSCheckSubmit_ToolTip" is used, with the English text as its default. In VB, comparing to
    ''' "" is also True for Nothing, so a Nothing result falls back too.
    ''' </summary>
    Public ReadOnly Property DBSCheckSubmit_ToolTip As String
        Get
            Dim strToolTip As String = UserDefinedToolTip("DBSCheckSubmit")
            If strToolTip = "" Then strToolTip = XperiosLanguage.GetLanguageString("DBSCheckSubmit_ToolTip", "Enter DBSCheck Submit")
            Return strToolTip
        End Get
    End Property

    ''' <summary>
    ''' Returns the date as display text, or "" when there is no date and no override.
    ''' </summary>
    Public ReadOnly Property DBSFormReturnedFromContactDate_Formatted() As String
        Get
            Dim str As String = ""
            ' When the user hook reports an override by returning True, whatever str holds after
            ' the call is returned, and the built-in date format is skipped.
            If UserGetFormattedValue("DBSFormReturnedFromContactDate", str) Then Return str

            If DBSFormReturnedFromContactDate.HasValue Then
                ' Formats with the current UI culture, so 5 March 2021 gives "05-Mar-21" under an
                ' English culture; the month abbreviation follows the culture.
                str = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", DBSFormReturnedFromContactDate)

            End If
            Return str
        End Get
    End Property
    ''' <summary>
    ''' The attribute ties the property to column DBSFormReturnedFromContactDate of tblTeacher.
    ''' </summary>
    <Core.VSEditor("tblTeacher", "DBSFormReturnedFromContactDate")>
    Public Property DBSFormReturnedFromContactDate() As Date?
        Get
            ' In design mode a fixed placeholder date is returned, and no model is touched.
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            ' ItemModel takes precedence. When it exists, its value is returned even if Nothing,
            ' and LKTeacherViewModel is not consulted.
            If ItemModel IsNot Nothing Then
                If ItemModel.DBSFormReturnedFromContactDate IsNot Nothing Then
                    Return ItemModel.DBSFormReturnedFromContactDate
                Else
                    Return Nothing
                End If
            End If

            ' Fallback read by column name from LKTeacherViewModel, used only when there is no
            ' ItemModel.
            If LKTeacherViewModel IsNot Nothing Then Return LKTeacherViewModel.GetValue(Of Date?)("DBSFormReturnedFromContactDate")
            Return Nothing
        End Get
        Set(value As Date?)
            ' Without an ItemModel the assignment is dropped silently, and the getter keeps
            ' returning whatever LKTeacherViewModel supplies.
            If ItemModel Is Nothing Then Return
            ' The old value is read before the model field is passed to ChangePropertyValue, so
            ' PropertyModified receives the value as it was before the change.
            Dim OldVal As Date? = ItemModel.DBSFormReturnedFromContactDate
            Dim bUpdated As Boolean = ChangePropertyValue(ItemModel.DBSFormReturnedFromContactDate, value, "DBSFormReturnedFromContactDate")
            ' Notifications fire only when ChangePropertyValue reports a change. The formatted
            ' text and visibility both derive from this date, so they are refreshed with it.
            If bUpdated Then
                RaisePropertyChanged("DBSFormReturnedFromContactDate")

                RaisePropertyChanged("DBSFormReturnedFromContactDate_Formatted")
                RaisePropertyChanged("DBSFormReturnedFromContactDate_Visible")

            End If
            ' Runs whether or not bUpdated is True, so assigning the same date again still calls
            ' PropertyModified with the unchanged old value.
            PropertyModified(Of Date?)("DBSFormReturnedFromContactDate", OldVal, True)
        End Set
    End Property
    'Generated Property for DBSFormReturnedFromContactDate as Date?
    Public ReadOnly Property DBSFormReturnedFromContactDate_Label() As String
        Get
            Dim str As String = ""
            ' UserGetLabelDsc returning True means a user label was supplied in str. Otherwise the
            ' localized string keyed by the field name is used, with a spaced-out English default.
            If Not UserGetLabelDsc("DBSFormReturnedFromContactDate", str) Then str = XperiosLanguage.GetLanguageString("DBSFormReturnedFromContactDate", "DBSForm Returned From Contact Date")
            Return str
        End Get
    End Property
    ''' <summary>
    ''' Maps a checkbox onto the nullable date: the checkbox is checked exactly when a date is
    ''' present.
    ''' </summary>
    Public Property DBSFormReturnedFromContactDate_IsChecked() As Boolean
        Get
            Return DBSFormReturnedFromContactDate.HasValue
        End Get
        Set(blnVal As Boolean)
            Dim OldVal As Boolean = DBSFormReturnedFromContactDate.HasValue
            ' Checking stores today's date with the time stripped and replaces any existing date,
            ' so checking while the field holds 1 Jan 2020 resets it to today. Unchecking clears
            ' the date. Both paths go through the date setter, inheriting its ItemModel guard and
            ' its own notifications.
            If blnVal = True Then
                DBSFormReturnedFromContactDate = Date.Now.Date
            Else
                DBSFormReturnedFromContactDate = Nothing
            End If
            ' Raised on every assignment, even when there was no ItemModel and nothing changed.
            RaisePropertyChanged("DBSFormReturnedFromContactDate_IsChecked")
            RaisePropertyChanged("DBSFormReturnedFromContactDate_Visible")

            ' Recorded under the _IsChecked name with the old Boolean, in addition to the
            ' PropertyModified call the date setter already made under the date's own name.
            PropertyModified(Of Boolean)("DBSFormReturnedFromContactDate_IsChecked", OldVal, True)
        End Set
    End Property
    'Generated Property for DBSFormReturnedFromContactDate_IsChecked as Boolean
    Public ReadOnly Property DBSFormReturnedFromContactDate_Visible() As Boolean
        Get
            ' Same decision as DBSCheckSubmit_Visible, tested against this date: with no user
            ' setting, Edit mode hides the field while the date is Nothing.
            Dim enumResult As CheckVisibilityEnum = UserCodeCheckVisibility("DBSFormReturnedFromContactDate")
            Select enumResult
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.Edit Then
                        If DBSFormReturnedFromContactDate Is Nothing Then Return False
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property DBSFormReturnedFromContactDate_ToolTip As String
        Get
            ' Tooltip lookup follows the same order: the user tooltip if non-empty, else the
            ' localized "_ToolTip" key with an English default.
            Dim strToolTip As String = UserDefinedToolTip("DBSFormReturnedFromContactDate")
            If strToolTip = "" Then strToolTip = XperiosLanguage.GetLanguageString("DBSFormReturnedFromContactDate_ToolTip", "Enter DBSForm Returned From Contact Date")
            Return strToolTip
        End Get
    End Property

    ''' <summary>
    ''' Same formatting as the returned-date field: the user override first, then dd-MMM-yy in the
    ''' current UI culture, and "" when there is no date.
    ''' </summary>
    Public ReadOnly Property DBSFormSentToContactDate_Formatted() As String
        Get
            Dim str As String = ""
            If UserGetFormattedValue("DBSFormSentToContactDate", str) Then Return str

            If DBSFormSentToContactDate.HasValue Then
                str = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", DBSFormSentToContactDate)

            End If
            Return str
        End Get
    End Property
    <Core.VSEditor("tblTeacher", "DBSFormSentToContactDate")>
    Public Property DBSFormSentToContactDate() As Date?
        Get
            ' Design-mode placeholder date, returned before any model is read.
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            ' ItemModel's value, including Nothing, hides any value LKTeacherViewModel might hold.
            If ItemModel IsNot Nothing Then
                If ItemModel.DBSFormSentToContactDate IsNot Nothing Then
                    Return ItemModel.DBSFormSentToContactDate
                Else
                    Return Nothing
                End If
            End If

            If LKTeacherViewModel IsNot Nothing Then Return LKTeacherViewModel.GetValue(Of Date?)("DBSFormSentToContactDate")
            Return Nothing
        End Get
        Set(value As Date?)
            ' Assignments without an ItemModel are ignored. The old value is captured before
            ' ChangePropertyValue, so the later PropertyModified call sees the pre-change date.
            If ItemModel Is Nothing Then Return
            Dim OldVal As Date? = ItemModel.DBSFormSentToContactDate
            Dim bUpdated As Boolean = ChangePropertyValue(ItemModel.DBSFormSentToContactDate, value, "DBSFormSentToContactDate")
            If bUpdated Then
                RaisePropertyChanged("DBSFormSentToContactDate")

                RaisePropertyChanged("DBSFormSentToContactDate_Formatted")
                RaisePropertyChanged("DBSFormSentToContactDate_Visible")

            End If
            ' Called even when ChangePropertyValue reported no change.
            PropertyModified(Of Date?)("DBSFormSentToContactDate", OldVal, True)
        End Set
    End Property
    'Generated Property for DBSFormSentToContactDate as Date?
    Public ReadOnly Property DBSFormSentToContactDate_Label() As String
        Get
            Dim str As String = ""
            If Not UserGetLabelDsc("DBSFormSentToContactDate", str) Then str = XperiosLanguage.GetLanguageString("DBSFormSentToContactDate", "DBSForm Sent To Contact Date")
            Return str
        End Get
    End Property
    ''' <summary>
    ''' Checkbox over DBSFormSentToContactDate: True sets today's date (replacing any earlier date),
    ''' and False clears it. Both go through the date setter.
    ''' </summary>
    Public Property DBSFormSentToContactDate_IsChecked() As Boolean
        Get
            Return DBSFormSentToContactDate.HasValue
        End Get
        Set(blnVal As Boolean)
            Dim OldVal As Boolean = DBSFormSentToContactDate.HasValue
            If blnVal = True Then
                DBSFormSentToContactDate = Date.Now.Date
            Else
                DBSFormSentToContactDate = Nothing
            End If
            RaisePropertyChanged("DBSFormSentToContactDate_IsChecked")
            RaisePropertyChanged("DBSFormSentToContactDate_Visible")

            PropertyModified(Of Boolean)("DBSFormSentToContactDate_IsChecked", OldVal, True)
        End Set
    End Property
    'Generated Property for DBSFormSentToContactDate_IsChecked as Boolean
    Public ReadOnly Property DBSFormSentToContactDate_Visible() As Boolean
        Get
            ' With no user setting, the field is hidden in Edit mode only while the sent date is
            ' Nothing, and shown otherwise. Unknown enum values hide it.
            Dim enumResult As CheckVisibilityEnum = UserCodeCheckVisibility("DBSFormSentToContactDate")
            Select enumResult
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.Edit Then
                        If DBSFormSentToContactDate Is Nothing Then Return False
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property DBSFormSentToContactDate_ToolTip As String
        Get
            Dim strToolTip As String = UserDefinedToolTip("DBSFormSentToContactDate")
            If strToolTip = "" Then strToolTip = XperiosLanguage.GetLanguageString("DBSFormSentToContactDate_ToolTip", "Enter DBSForm Sent To Contact Date")
            Return strToolTip
        End Get
    End Property
    ''' <summary>
    ''' MaxLength 12 is declared on the attribute only. The setter below does not check length, so a
    ''' longer string reaches ChangePropertyValue unchanged.
    ''' </summary>
    <Core.VSEditor("tblTeacher", "DfEENo", MaxLength:=12)>
    Public Property DfEENo() As String
        Get
            ' Design mode shows placeholder text instead of a real value.
            If Bootstrapper.IsDesignMode Then Return "(DfEENo Value)"
            ' String fields return ItemModel's value directly, Nothing included, before falling
            ' back to LKTeacherViewModel.
            If ItemModel IsNot Nothing Then Return ItemModel.DfEENo
            If LKTeacherViewModel IsNot Nothing Then Return LKTeacherViewModel.GetValue(Of String)("DfEENo")
            Return Nothing
        End Get
        Set(value As String)
            ' A Nothing assignment is ignored, so this setter cannot null the field. Assigning ""
            ' is the way to empty it.
            If value Is Nothing Then Return
            If ItemModel Is Nothing Then Return
            Dim OldVal As String = ItemModel.DfEENo
            Dim bUpdated As Boolean = ChangePropertyValue(ItemModel.DfEENo, value, "DfEENo")
            If bUpdated Then
                RaisePropertyChanged("DfEENo")

            End If
            ' Called for every non-Nothing assignment that has an ItemModel, changed or not.
            PropertyModified(Of String)("DfEENo", OldVal, True)
        End Set
    End Property
    'Generated Property for DfEENo as String
    Public ReadOnly Property DfEENo_Label() As String
        Get
            Dim str As String = ""
            If Not UserGetLabelDsc("DfEENo", str) Then str = XperiosLanguage.GetLanguageString("DfEENo", "Df EENo")
            Return str
        End Get
    End Property
    ''' <summary>
    ''' In VB, DfEENo = "" is True for both Nothing and an empty string, so either one hides the
    ''' field in Edit mode when no user setting exists.
    ''' </summary>
    Public ReadOnly Property DfEENo_Visible() As Boolean
        Get
            Dim enumResult As CheckVisibilityEnum = UserCodeCheckVisibility("DfEENo")
            Select enumResult
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.Edit Then
                        If DfEENo = "" Then Return False
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property DfEENo_ToolTip As String
        Get
            Dim strToolTip As String = UserDefinedToolTip("DfEENo")
            ' A user tooltip of "" or Nothing falls back to the localized "DfEENo_ToolTip" string.
            If strToolTip = "" Then strToolTip = XperiosLanguage.GetLanguageString("DfEENo_ToolTip", "Enter Df EENo")
            Return strToolTip
        End Get
    End Property

    ''' <summary>
    ''' Display text for DOB: the user override if supplied, otherwise dd-MMM-yy in the UI culture
    ''' (for example "05-Mar-21"), and "" when DOB is Nothing.
    ''' </summary>
    Public ReadOnly Property DOB_Formatted() As String
        Get
            Dim str As String = ""
            If UserGetFormattedValue("DOB", str) Then Return str

            If DOB.HasValue Then
                str = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", DOB)

            End If
            Return str
        End Get
    End Property
    <Core.VSEditor("tblTeacher", "DOB")>
    Public Property DOB() As Date?
        Get
            ' In design mode the placeholder 01-Jan-2000 is returned.
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            If ItemModel IsNot Nothing Then
                If ItemModel.DOB IsNot Nothing Then
                    Return ItemModel.DOB
                Else
                    Return Nothing
                End If
            End If

            ' Fallback read from LKTeacherViewModel, used only when there is no ItemModel.
            If LKTeacherViewModel IsNot Nothing Then Return LKTeacherViewModel.GetValue(Of Date?)("DOB")
            Return Nothing
        End Get
        Set(value As Date?)
            ' Without an ItemModel the new DOB is discarded. Otherwise the old value is kept for
            ' PropertyModified, and the value, formatted text and visibility are refreshed only on
            ' a reported change.
            If ItemModel Is Nothing Then Return
            Dim OldVal As Date? = ItemModel.DOB
            Dim bUpdated As Boolean = ChangePropertyValue(ItemModel.DOB, value, "DOB")
            If bUpdated Then
                RaisePropertyChanged("DOB")

                RaisePropertyChanged("DOB_Formatted")
                RaisePropertyChanged("DOB_Visible")

            End If
            PropertyModified(Of Date?)("DOB", OldVal, True)
        End Set
    End Property
    'Generated Property for DOB as Date?
    Public ReadOnly Property DOB_Label() As String
        Get
            Dim str As String = ""
            If Not UserGetLabelDsc("DOB", str) Then str = XperiosLanguage.GetLanguageString("DOB", "DOB")
            Return str
        End Get
    End Property
    ''' <summary>
    ''' Checking DOB writes today's date, so a checked box yields a birth date of today until it is
    ''' edited. Unchecking sets DOB to Nothing.
    ''' </summary>
    Public Property DOB_IsChecked() As Boolean
        Get
            Return DOB.HasValue
        End Get
        Set(blnVal As Boolean)
            Dim OldVal As Boolean = DOB.HasValue
            If blnVal = True Then
                DOB = Date.Now.Date
            Else
                DOB = Nothing
            End If
            RaisePropertyChanged("DOB_IsChecked")
            RaisePropertyChanged("DOB_Visible")

            PropertyModified(Of Boolean)("DOB_IsChecked", OldVal, True)
        End Set
    End Property
    'Generated Property for DOB_IsChecked as Boolean
    Public ReadOnly Property DOB_Visible() As Boolean
        Get
            Dim enumResult As CheckVisibilityEnum = UserCodeCheckVisibility("DOB")
            Select enumResult
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.Edit Then
                        ' In Edit mode a missing DOB hides the field unless a user setting forces
                        ' it to show.
                        If DOB Is Nothing Then Return False
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property DOB_ToolTip As String
        Get
            Dim strToolTip As String = UserDefinedToolTip("DOB")
            If strToolTip = "" Then strToolTip = XperiosLanguage.GetLanguageString("DOB_ToolTip", "Enter DOB")
            Return strToolTip
        End Get
    End Property
    ''' <summary>
    ''' Column EmergencyContactEmail, declared MaxLength 100. The setter performs no length or
    ''' format check.
    ''' </summary>
    <Core.VSEditor("tblTeacher", "EmergencyContactEmail", MaxLength:=100)>
    Public Property EmergencyContactEmail() As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(EmergencyContactEmail Value)"
            If ItemModel IsNot Nothing Then Return ItemModel.EmergencyContactEmail
            If LKTeacherViewModel IsNot Nothing Then Return LKTeacherViewModel.GetValue(Of String)("EmergencyContactEmail")
            Return Nothing
        End Get
        Set(value As String)
            ' Nothing is ignored and "" clears the field. Notification happens only on a reported
            ' change, and PropertyModified runs in every case that gets past the guards.
            If value Is Nothing Then Return
            If ItemModel Is Nothing Then Return
            Dim OldVal As String = ItemModel.EmergencyContactEmail
            Dim bUpdated As Boolean = ChangePropertyValue(ItemModel.EmergencyContactEmail, value, "EmergencyContactEmail")
            If bUpdated Then
                RaisePropertyChanged("EmergencyContactEmail")

            End If
            PropertyModified(Of String)("EmergencyContactEmail", OldVal, True)
        End Set
    End Property
    'Generated Property for EmergencyContactEmail as String
    Public ReadOnly Property EmergencyContactEmail_Label() As String
        Get
            Dim str As String = ""
            If Not UserGetLabelDsc("EmergencyContactEmail", str) Then str = XperiosLanguage.GetLanguageString("EmergencyContactEmail", "Emergency Contact Email")
            Return str
        End Get
    End Property
    Public ReadOnly Property EmergencyContactEmail_Visible() As Boolean
        Get
            Dim enumResult As CheckVisibilityEnum = UserCodeCheckVisibility("EmergencyContactEmail")
            Select enumResult
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.Edit Then
                        ' Nothing and "" both compare equal to "" here, so an empty email hides
                        ' the field in Edit mode.
                        If EmergencyContactEmail = "" Then Return False
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property EmergencyContactEmail_ToolTip As String
        Get
            Dim strToolTip As String = UserDefinedToolTip("EmergencyContactEmail")
            If strToolTip = "" Then strToolTip = XperiosLanguage.GetLanguageString("EmergencyContactEmail_ToolTip", "Enter Emergency Contact Email")
            Return strToolTip
        End Get
    End Property
    ''' <summary>
    ''' Column EmergencyContactName, declared MaxLength 100, with the same read order: design
    ''' placeholder, then ItemModel, then LKTeacherViewModel.
    ''' </summary>
    <Core.VSEditor("tblTeacher", "EmergencyContactName", MaxLength:=100)>
    Public Property EmergencyContactName() As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(EmergencyContactName Value)"
            If ItemModel IsNot Nothing Then Return ItemModel.EmergencyContactName
            If LKTeacherViewModel IsNot Nothing Then Return LKTeacherViewModel.GetValue(Of String)("EmergencyContactName")
            Return Nothing
        End Get
        Set(value As String)
            ' A Nothing value or a missing ItemModel leaves the model untouched, and no
            ' notification or PropertyModified call happens.
            If value Is Nothing Then Return
            If ItemModel Is Nothing Then Return
            Dim OldVal As String = ItemModel.EmergencyContactName
            Dim bUpdated As Boolean = ChangePropertyValue(ItemModel.EmergencyContactName, value, "EmergencyContactName")
            If bUpdated Then
                RaisePropertyChanged("EmergencyContactName")

            End If
            PropertyModified(Of String)("EmergencyContactName", OldVal, True)
        End Set
    End Property
    'Generated Property for EmergencyContactName as String
    Public ReadOnly Property EmergencyContactName_Label() As String
        Get
            Dim str As String = ""
            If Not UserGetLabelDsc("EmergencyContactName", str) Then str = XperiosLanguage.GetLanguageString("EmergencyContactName", "Emergency Contact Name")
            Return str
        End Get
    End Property
    Public ReadOnly Property EmergencyContactName_Visible() As Boolean
        Get
            Dim enumResult As CheckVisibilityEnum = UserCodeCheckVisibility("EmergencyContactName")
            Select enumResult
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.Edit Then
                        ' With no user setting, an empty or Nothing name hides the field in Edit
                        ' mode only.
                        If EmergencyContactName = "" Then Return False
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property EmergencyContactName_ToolTip As String
        Get
            Dim strToolTip As String = UserDefinedToolTip("EmergencyContactName")
            If strToolTip = "" Then strToolTip = XperiosLanguage.GetLanguageString("EmergencyContactName_ToolTip", "Enter Emergency Contact Name")
            Return strToolTip
        End Get
    End Property
    ''' <summary>
    ''' Column EmergencyContactTelNo, declared MaxLength 20. The text is stored as given, with no
    ''' number parsing.
    ''' </summary>
    <Core.VSEditor("tblTeacher", "EmergencyContactTelNo", MaxLength:=20)>
    Public Property EmergencyContactTelNo() As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(EmergencyContactTelNo Value)"
            If ItemModel IsNot Nothing Then Return ItemModel.EmergencyContactTelNo
            If LKTeacherViewModel IsNot Nothing Then Return LKTeacherViewModel.GetValue(Of String)("EmergencyContactTelNo")
            Return Nothing
        End Get
        Set(value As String)
            ' Same guards as the other string setters: Nothing values and a missing ItemModel end
            ' the setter early.
            If value Is Nothing Then Return
            If ItemModel Is Nothing Then Return
            Dim OldVal As String = ItemModel.EmergencyContactTelNo
            Dim bUpdated As Boolean = ChangePropertyValue(ItemModel.EmergencyContactTelNo, value, "EmergencyContactTelNo")
            If bUpdated Then
                RaisePropertyChanged("EmergencyContactTelNo")

            End If
            PropertyModified(Of String)("EmergencyContactTelNo", OldVal, True)
        End Set
    End Property
    'Generated Property for EmergencyContactTelNo as String
    Public ReadOnly Property EmergencyContactTelNo_Label() As String
        Get
            Dim str As String = ""
            If Not UserGetLabelDsc("EmergencyContactTelNo", str) Then str = XperiosLanguage.GetLanguageString("EmergencyContactTelNo", "Emergency Contact Tel No")
            Return str
        End Get
    End Property
    Public ReadOnly Property EmergencyContactTelNo_Visible() As Boolean
        Get
            Dim enumResult As CheckVisibilityEnum = UserCodeCheckVisibility("EmergencyContactTelNo")
            Select enumResult
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.Edit Then
                        ' An empty telephone number hides the field in Edit mode unless user code
                        ' says Show.
                        If EmergencyContactTelNo = "" Then Return False
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property EmergencyContactTelNo_ToolTip As String
        Get
            Dim strToolTip As String = UserDefinedToolTip("EmergencyContactTelNo")
            If strToolTip = "" Then strToolTip = XperiosLanguage.GetLanguageString("EmergencyContactTelNo_ToolTip", "Enter Emergency Contact Tel No")
            Return strToolTip
        End Get
    End Property

    ''' <summary>
    ''' Builds text from bit flags. Each set bit appends its fixed label, joined by " And ", and the
    ''' checks run in the order 1, 1024, 128, 16, 2, 2048, 256, 32, 4, 4096, 512, 64, 8, so the
    ''' output follows that order, not numeric order. For example, 130 (128 + 2) gives "Youth Worker
    ''' And IndependantSchoolTeacher".
    ''' </summary>
    Public ReadOnly Property EWCRegistrationCategory_Formatted() As String
        Get
            Dim str As String = ""
            ' A user-supplied formatted value replaces the whole flag decoding.
            If UserGetFormattedValue("EWCRegistrationCategory", str) Then Return str

            If (EWCRegistrationCategory And 0) <> 0 Then
                If str <> "" Then str &= " And "
                str &= "None"
            End If
            ' str starts empty, so the first matching label gets no separator; every later label
            ' is prefixed with " And ".
            If (EWCRegistrationCategory And 1) <> 0 Then
                If str <> "" Then str &= " And "
                str &= "SchoolTeacher"
            End If
            If (EWCRegistrationCategory And 1024) <> 0 Then
                If str <> "" Then str &= " And "
                str &= "Independent Special Post-16 Institution Learning Support Worker"
            End If
            If (EWCRegistrationCategory And 128) <> 0 Then
                If str <> "" Then str &= " And "
                str &= "Youth Worker"
            End If
            If (EWCRegistrationCategory And 16) <> 0 Then
                If str <> "" Then str &= " And "
                str &= "Principals and senior leaders in further education"
            End If
            If (EWCRegistrationCategory And 2) <> 0 Then
                If str <> "" Then str &= " And "
                str &= "IndependantSchoolTeacher"
            End If
            If (EWCRegistrationCategory And 2048) <> 0 Then
                If str <> "" Then str &= " And "
                str &= "FE Learning Support Worker"
            End If
            If (EWCRegistrationCategory And 256) <> 0 Then
                If str <> "" Then str &= " And "
                str &= "School Learning Support Worker"
            End If
            If (EWCRegistrationCategory And 32) <> 0 Then
                If str <> "" Then str &= " And "
                str &= "Adult learning practitioners"
            End If
            ' 9 (8 + 1) matches bit 1 here first and bit 8 last, giving "SchoolTeacher And FE
            ' Teacher".
            If (EWCRegistrationCategory And 4) <> 0 Then
                If str <> "" Then str &= " And "
                str &= "Independent Special Post-16 Institution Teacher"
            End If
            If (EWCRegistrationCategory And 4096) <> 0 Then
                If str <> "" Then str &= " And "
                str &= "Youth Support Worker"
            End If
            If (EWCRegistrationCategory And 512) <> 0 Then
                If str <> "" Then str &= " And "
                str &= "Independent School Learning Support Worker"
            End If
            If (EWCRegistrationCategory And 64) <> 0 Then
                If str <> "" Then str &= " And "
                str &= "Work Based Learning Practitioner"
            End If
            If (EWCRegistrationCategory And 8) <> 0 Then
                If str <> "" Then str &= " And "
                str &= "FE Teacher"
            End If
            ' A value of 0, or one whose bits are all outside the listed ones (such as 8192),
            ' returns "".
            Return str
        End Get
    End Property
    ''' <summary>
    ''' Maps to column EWCRegistrationCategory. The value is a combination of the flag bits decoded
    ''' by EWCRegistrationCategory_Formatted.
    ''' </summary>
    <Core.VSEditor("tblTeacher", "EWCRegistrationCategory")>
    Public Property EWCRegistrationCategory() As Integer
        Get
            ' In design mode 0 is returned, so no flags are set.
            If Bootstrapper.IsDesignMode Then Return 0
            If ItemModel IsNot Nothing Then Return ItemModel.EWCRegistrationCategory
            If LKTeacherViewModel IsNot Nothing Then Return LKTeacherViewModel.GetValue(Of Integer)("EWCRegistrationCategory")
            ' Return Nothing in an Integer property yields 0, the same as having no flags.
            Return Nothing
        End Get
        Set(value As Integer)
            ' Assignments without an ItemModel are dropped. The old value is kept for
            ' PropertyModified before the field goes to ChangePropertyValue.
            If ItemModel Is Nothing Then Return
            Dim OldVal As Integer = ItemModel.EWCRegistrationCategory
            Dim bUpdated As Boolean = ChangePropertyValue(ItemModel.EWCRegistrationCategory, value, "EWCRegistrationCategory")
            If bUpdated Then
                RaisePropertyChanged("EWCRegistrationCategory")

                ' Only the formatted text is refreshed alongside the value when a change is
                ' reported.
                RaisePropertyChanged("EWCRegistrationCategory_Formatted")

            End If
            ' Called even when the same flags are assigned again.
            PropertyModified(Of Integer)("EWCRegistrationCategory", OldVal, True)
        End Set
    End Property
    'Generated Property for EWCRegistrationCategory as Integer
    Public ReadOnly Property EWCRegistrationCategory_Label() As String
        Get
            Dim str As String = ""
            If Not UserGetLabelDsc("EWCRegistrationCategory", str) Then str = XperiosLanguage.GetLanguageString("EWCRegistrationCategory", "EWCRegistration Category")
            Return str
        End Get
    End Property
    ''' <summary>
    ''' With no user setting, Edit mode hides the field when the value is 0, meaning no flags are
    ''' set.
    ''' </summary>
    Public ReadOnly Property EWCRegistrationCategory_Visible() As Boolean
        Get
            Dim enumResult As CheckVisibilityEnum = UserCodeCheckVisibility("EWCRegistrationCategory")
            Select enumResult
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.Edit Then
                        If EWCRegistrationCategory = 0 Then Return False
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Per-option visibility, keyed "EWCRegistrationCategory_None" for user code. With no setting,
    ''' it is shown in every view mode regardless of the current flags.
    ''' </summary>
    Public ReadOnly Property EWCRegistrationCategory_None_Visible() As Boolean
        Get
            Dim enumResult As CheckVisibilityEnum = UserCodeCheckVisibility("EWCRegistrationCategory_None")
            Select enumResult
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Same rule for the SchoolTeacher option: only an explicit Hide from user code, or an
    ''' unhandled enum value, returns False.
    ''' </summary>
    Public ReadOnly Property EWCRegistrationCategory_SchoolTeacher_Visible() As Boolean
        Get
            Dim enumResult As CheckVisibilityEnum = UserCodeCheckVisibility("EWCRegistrationCategory_SchoolTeacher")
            Select enumResult
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property
End Class
