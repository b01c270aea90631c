Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Client

Partial Public Class CentreViewModel
    Implements IContactTypeViewModel
    Implements IActivityClientViewModel


#Region "Manager - Visbility codes"
    ''' <summary>
    ''' Hide or Show from user code wins. With Notspecified the field is visible in every view mode,
    ''' and no value is checked.
    ''' </summary>
    Public ReadOnly Property Manager_VisionAdministrator_Visible As Boolean
        Get
            '   Check the code to see if we are hiding  - if so then force return false, manager can't see the field
            Select Case MyBase.UserCodeCheckVisibility("Manager_VisionAdministrator")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    '   Not tagged, can be seen/displayed in all view modes (unless it is a primary key)
                    Select Case Me.ViewMode
                        Case VIEWMODE.View

                        Case VIEWMODE.Edit

                        Case Else

                    End Select

                    Return True

            End Select

            ' Reached only for a result other than Hide, Show or Notspecified, which hides the
            ' field.
            Return False

        End Get
    End Property
    <VSEditor("tblTeacher", "DBSCheck")>
    Public ReadOnly Property Manager_DBSCheck As Date?
        Get
            ' Design mode returns a fixed sample date before Manager_TeacherLK is read, so the
            ' designer has a value to lay out.
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            End If

            ' The null-conditional access gives Nothing when Manager_TeacherLK is Nothing. The
            ' formatter and the visibility rule both treat that as no value.
            Return Manager_TeacherLK?.DBSCheck
        End Get
    End Property

    ''' <summary>
    ''' User code gets the first say through UserGetFormattedValue. The default is day, abbreviated
    ''' month and two-digit year in the current UI culture, so 1 January 2000 shows as "01-Jan-00"
    ''' under an English culture. A Nothing date gives the empty string.
    ''' </summary>
    Public ReadOnly Property Manager_DBSCheck_Formatted As String
        Get
            Dim FormattedString As String = ""
            If Not Me.UserGetFormattedValue("Manager_DBSCheck", FormattedString) Then
                ' User Code didn't handle it, now we do it
                If Manager_DBSCheck IsNot Nothing Then
                    ' CurrentUICulture rather than CurrentCulture is used, so the month
                    ' abbreviation follows the interface language.
                    Return String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture,
                            "{0:dd-MMM-yy}",
                            Manager_DBSCheck)
                End If
            End If

            Return FormattedString
        End Get
    End Property

    ''' <summary>
    ''' User code may supply the label. Otherwise XperiosLanguage is asked with the key "DBSCheck"
    ''' and the English text as the second argument.
    ''' </summary>
    Public ReadOnly Property Manager_DBSCheck_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not Me.UserGetLabelDsc("Manager_DBSCheck", LabelDsc) Then
                ' User code didn't handle it.  We handle it
                LabelDsc = XperiosLanguage.GetLanguageString("DBSCheck", "DBSCheck")
            End If

            Return LabelDsc

        End Get
    End Property
    ''' <summary>
    ''' Hide or Show from user code overrides the view mode. With Notspecified, View mode hides an
    ''' empty date, and every other mode shows the field even when it is empty.
    ''' </summary>
    Public ReadOnly Property Manager_DBSCheck_Visible As Boolean
        Get
            '   Check the code to see if we are hiding  - if so then force return false, manager can't see the field
            Select Case MyBase.UserCodeCheckVisibility("Manager_DBSCheck")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    '   Not tagged, can be seen/displayed in all view modes (unless it is a primary key)
                    Select Case Me.ViewMode
                        Case VIEWMODE.View
                            ' if no value then don't show it.
                            If Me.Manager_DBSCheck Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If

                        Case Else
                            Return True
                    End Select

            End Select

            ' Any result other than Hide, Show or Notspecified hides the field.
            Return False

        End Get
    End Property
    <VSEditor("tblTeacher", "DBSCheckSubmit")>
    Public ReadOnly Property Manager_DBSCheckSubmit As Date?
        Get
            ' Design mode returns a fixed sample date before Manager_TeacherLK is read.
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            End If

            ' Nothing when Manager_TeacherLK is Nothing.
            Return Manager_TeacherLK?.DBSCheckSubmit
        End Get
    End Property

    ''' <summary>
    ''' Same rule as Manager_DBSCheck_Formatted: user code first, then "dd-MMM-yy" in the UI
    ''' culture, and an empty string for Nothing.
    ''' </summary>
    Public ReadOnly Property Manager_DBSCheckSubmit_Formatted As String
        Get
            Dim FormattedString As String = ""
            If Not Me.UserGetFormattedValue("Manager_DBSCheckSubmit", FormattedString) Then
                ' User Code didn't handle it, now we do it
                If Manager_DBSCheckSubmit IsNot Nothing Then
                    Return String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture,
                            "{0:dd-MMM-yy}",
                            Manager_DBSCheckSubmit)
                End If
            End If

            Return FormattedString
        End Get
    End Property

    ''' <summary>
    ''' User code first, then the translation for key "DBSCheckSubmit".
    ''' </summary>
    Public ReadOnly Property Manager_DBSCheckSubmit_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not Me.UserGetLabelDsc("Manager_DBSCheckSubmit", LabelDsc) Then
                ' User code didn't handle it.  We handle it
                LabelDsc = XperiosLanguage.GetLanguageString("DBSCheckSubmit", "DBSCheck Submit")
            End If

            Return LabelDsc

        End Get
    End Property
    ''' <summary>
    ''' Same rule as Manager_DBSCheck_Visible: user code overrides, and View mode hides a Nothing
    ''' date.
    ''' </summary>
    Public ReadOnly Property Manager_DBSCheckSubmit_Visible As Boolean
        Get
            '   Check the code to see if we are hiding  - if so then force return false, manager can't see the field
            Select Case MyBase.UserCodeCheckVisibility("Manager_DBSCheckSubmit")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    '   Not tagged, can be seen/displayed in all view modes (unless it is a primary key)
                    Select Case Me.ViewMode
                        Case VIEWMODE.View
                            ' if no value then don't show it.
                            If Me.Manager_DBSCheckSubmit Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If

                        Case Else
                            Return True
                    End Select

            End Select

            ' Any other result hides the field.
            Return False

        End Get
    End Property
    <VSEditor("tblTeacher", "DBSCheckRef", MaxLength:=30)>
    Public ReadOnly Property Manager_DBSCheckRef As String
        Get
            ' Design mode shows placeholder text instead of reading Manager_TeacherLK.
            If Bootstrapper.IsDesignMode Then
                Return "(DBSCheckRef Value)"
            End If

            ' Nothing when Manager_TeacherLK is Nothing. The visibility rule below treats this the
            ' same as an empty reference.
            Return Manager_TeacherLK?.DBSCheckRef
        End Get
    End Property

    ''' <summary>
    ''' User code first, then the translation for key "DBSCheckRef".
    ''' </summary>
    Public ReadOnly Property Manager_DBSCheckRef_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not Me.UserGetLabelDsc("Manager_DBSCheckRef", LabelDsc) Then
                ' User code didn't handle it.  We handle it
                LabelDsc = XperiosLanguage.GetLanguageString("DBSCheckRef", "DBSCheck Ref")
            End If

            Return LabelDsc

        End Get
    End Property
    ''' <summary>
    ''' User code overrides. With Notspecified, View mode hides a missing reference and every other
    ''' mode shows the field.
    ''' </summary>
    Public ReadOnly Property Manager_DBSCheckRef_Visible As Boolean
        Get
            '   Check the code to see if we are hiding  - if so then force return false, manager can't see the field
            Select Case MyBase.UserCodeCheckVisibility("Manager_DBSCheckRef")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    '   Not tagged, can be seen/displayed in all view modes (unless it is a primary key)
                    Select Case Me.ViewMode
                        Case VIEWMODE.View
                            ' if no value then don't show it.
                            If Me.Manager_DBSCheckRef = "" Then
                                Return False
                            Else
                                Return True
                            End If

                        Case Else
                            Return True
                    End Select

            End Select

            ' Any other result hides the field.
            Return False

        End Get
    End Property
    <VSEditor("tblTeacher", "DBSFormSentToContactDate")>
    Public ReadOnly Property Manager_DBSFormSentToContactDate As Date?
        Get
            ' Design mode returns a fixed sample date before Manager_TeacherLK is read.
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            End If

            Return Manager_TeacherLK?.DBSFormSentToContactDate
        End Get
    End Property

    ''' <summary>
    ''' User code first, then "dd-MMM-yy" in the UI culture, and an empty string for Nothing.
    ''' </summary>
    Public ReadOnly Property Manager_DBSFormSentToContactDate_Formatted As String
        Get
            Dim FormattedString As String = ""
            If Not Me.UserGetFormattedValue("Manager_DBSFormSentToContactDate", FormattedString) Then
                ' User Code didn't handle it, now we do it
                If Manager_DBSFormSentToContactDate IsNot Nothing Then
                    Return String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture,
                            "{0:dd-MMM-yy}",
                            Manager_DBSFormSentToContactDate)
                End If
            End If

            Return FormattedString
        End Get
    End Property

    ''' <summary>
    ''' User code first, then the translation for key "DBSFormSentToContactDate".
    ''' </summary>
    Public ReadOnly Property Manager_DBSFormSentToContactDate_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not Me.UserGetLabelDsc("Manager_DBSFormSentToContactDate", LabelDsc) Then
                ' User code didn't handle it.  We handle it
                LabelDsc = XperiosLanguage.GetLanguageString("DBSFormSentToContactDate", "DBSForm Sent To Contact Date")
            End If

            Return LabelDsc

        End Get
    End Property
    ''' <summary>
    ''' User code overrides, and with Notspecified View mode hides a Nothing date.
    ''' </summary>
    Public ReadOnly Property Manager_DBSFormSentToContactDate_Visible As Boolean
        Get
            '   Check the code to see if we are hiding  - if so then force return false, manager can't see the field
            Select Case MyBase.UserCodeCheckVisibility("Manager_DBSFormSentToContactDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    '   Not tagged, can be seen/displayed in all view modes (unless it is a primary key)
                    Select Case Me.ViewMode
                        Case VIEWMODE.View
                            ' if no value then don't show it.
                            If Me.Manager_DBSFormSentToContactDate Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If

                        Case Else
                            Return True
                    End Select

            End Select

            ' Any other result hides the field.
            Return False

        End Get
    End Property
    <VSEditor("tblTeacher", "DBSFormReturnedFromContactDate")>
    Public ReadOnly Property Manager_DBSFormReturnedFromContactDate As Date?
        Get
            ' Design mode returns a fixed sample date before Manager_TeacherLK is read.
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            End If

            Return Manager_TeacherLK?.DBSFormReturnedFromContactDate
        End Get
    End Property

    ''' <summary>
    ''' User code first, then "dd-MMM-yy" in the UI culture, and an empty string for Nothing.
    ''' </summary>
    Public ReadOnly Property Manager_DBSFormReturnedFromContactDate_Formatted As String
        Get
            Dim FormattedString As String = ""
            If Not Me.UserGetFormattedValue("Manager_DBSFormReturnedFromContactDate", FormattedString) Then
                ' User Code didn't handle it, now we do it
                If Manager_DBSFormReturnedFromContactDate IsNot Nothing Then
                    Return String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture,
                            "{0:dd-MMM-yy}",
                            Manager_DBSFormReturnedFromContactDate)
                End If
            End If

            Return FormattedString
        End Get
    End Property

    ''' <summary>
    ''' User code first, then the translation for key "DBSFormReturnedFromContactDate".
    ''' </summary>
    Public ReadOnly Property Manager_DBSFormReturnedFromContactDate_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not Me.UserGetLabelDsc("Manager_DBSFormReturnedFromContactDate", LabelDsc) Then
                ' User code didn't handle it.  We handle it
                LabelDsc = XperiosLanguage.GetLanguageString("DBSFormReturnedFromContactDate", "DBSForm Returned From Contact Date")
            End If

            Return LabelDsc

        End Get
    End Property
    ''' <summary>
    ''' User code overrides, and with Notspecified View mode hides a Nothing date.
    ''' </summary>
    Public ReadOnly Property Manager_DBSFormReturnedFromContactDate_Visible As Boolean
        Get
            '   Check the code to see if we are hiding  - if so then force return false, manager can't see the field
            Select Case MyBase.UserCodeCheckVisibility("Manager_DBSFormReturnedFromContactDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    '   Not tagged, can be seen/displayed in all view modes (unless it is a primary key)
                    Select Case Me.ViewMode
                        Case VIEWMODE.View
                            ' if no value then don't show it.
                            If Me.Manager_DBSFormReturnedFromContactDate Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If

                        Case Else
                            Return True
                    End Select

            End Select

            ' Any other result hides the field.
            Return False

        End Get
    End Property
    <VSEditor("tblTeacher", "DBSCheckNotes", MaxLength:=255)>
    Public ReadOnly Property Manager_DBSCheckNotes As String
        Get
            ' Design mode shows placeholder text instead of reading Manager_TeacherLK.
            If Bootstrapper.IsDesignMode Then
                Return "(DBSCheckNotes Value)"
            End If

            Return Manager_TeacherLK?.DBSCheckNotes
        End Get
    End Property

    ''' <summary>
    ''' User code first, then the translation for key "DBSCheckNotes".
    ''' </summary>
    Public ReadOnly Property Manager_DBSCheckNotes_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not Me.UserGetLabelDsc("Manager_DBSCheckNotes", LabelDsc) Then
                ' User code didn't handle it.  We handle it
                LabelDsc = XperiosLanguage.GetLanguageString("DBSCheckNotes", "DBSCheck Notes")
            End If

            Return LabelDsc

        End Get
    End Property
    ''' <summary>
    ''' User code overrides. With Notspecified, View mode hides missing notes and every other mode
    ''' shows the field.
    ''' </summary>
    Public ReadOnly Property Manager_DBSCheckNotes_Visible As Boolean
        Get
            '   Check the code to see if we are hiding  - if so then force return false, manager can't see the field
            Select Case MyBase.UserCodeCheckVisibility("Manager_DBSCheckNotes")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    '   Not tagged, can be seen/displayed in all view modes (unless it is a primary key)
                    Select Case Me.ViewMode
                        Case VIEWMODE.View
                            ' if no value then don't show it.
                            If Me.Manager_DBSCheckNotes = "" Then
                                Return False
                            Else
                                Return True
                            End If

                        Case Else
                            Return True
                    End Select

            End Select

            ' Any other result hides the field.
            Return False

        End Get
    End Property
    <VSEditor("tblTeacher", "EWCRegistrationExpires")>
    Public ReadOnly Property Manager_EWCRegistrationExpires As Date?
        Get
            ' Design mode returns a fixed sample date before Manager_TeacherLK is read.
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            End If

            Return Manager_TeacherLK?.EWCRegistrationExpires
        End Get
    End Property

    ''' <summary>
    ''' User code first, then "dd-MMM-yy" in the UI culture, and an empty string for Nothing.
    ''' </summary>
    Public ReadOnly Property Manager_EWCRegistrationExpires_Formatted As String
        Get
            Dim FormattedString As String = ""
            If Not Me.UserGetFormattedValue("Manager_EWCRegistrationExpires", FormattedString) Then
                ' User Code didn't handle it, now we do it
                If Manager_EWCRegistrationExpires IsNot Nothing Then
                    Return String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture,
                            "{0:dd-MMM-yy}",
                            Manager_EWCRegistrationExpires)
                End If
            End If

            Return FormattedString
        End Get
    End Property

    ''' <summary>
    ''' User code first, then the translation for key "EWCRegistrationExpires".
    ''' </summary>
    Public ReadOnly Property Manager_EWCRegistrationExpires_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not Me.UserGetLabelDsc("Manager_EWCRegistrationExpires", LabelDsc) Then
                ' User code didn't handle it.  We handle it
                LabelDsc = XperiosLanguage.GetLanguageString("EWCRegistrationExpires", "EWCRegistration Expires")
            End If

            Return LabelDsc

        End Get
    End Property
    ''' <summary>
    ''' User code overrides, and with Notspecified View mode hides a Nothing date.
    ''' </summary>
    Public ReadOnly Property Manager_EWCRegistrationExpires_Visible As Boolean
        Get
            '   Check the code to see if we are hiding  - if so then force return false, manager can't see the field
            Select Case MyBase.UserCodeCheckVisibility("Manager_EWCRegistrationExpires")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    '   Not tagged, can be seen/displayed in all view modes (unless it is a primary key)

                    Select Case Me.ViewMode

                        Case VIEWMODE.View
                            ' if no value then don't show it.
                            If Me.Manager_EWCRegistrationExpires Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If

                        Case Else

                            Return True

                    End Select

            End Select

            ' Any other result hides the field.
            Return False

        End Get
    End Property
    <VSEditor("tblTeacher", "EWCRegistrationCategory")>
    Public ReadOnly Property Manager_EWCRegistrationCategory As Integer
        Get
            ' Design mode returns 0, so the designer shows no category names.
            If Bootstrapper.IsDesignMode Then
                Return 0
            End If

            ' With no Manager_TeacherLK this falls back to 0, the same as a stored value with no
            ' category bits. Readers of this property cannot tell the two apart.
            Return If(Manager_TeacherLK?.EWCRegistrationCategory, 0)
        End Get
    End Property

    ''' <summary>
    ''' Category is a bit set. Each set bit adds one fixed English name, and names are joined by "
    ''' And ", so 9 (1 + 8) gives "SchoolTeacher And FE Teacher". A value with none of the tested
    ''' bits, such as 0 or 8192, leaves the string empty. These names are literal text and are not
    ''' passed through XperiosLanguage.
    ''' </summary>
    Public ReadOnly Property Manager_EWCRegistrationCategory_Formatted As String
        Get
            Dim FormattedString As String = ""
            ' When user code handles the value, every bit test below is skipped and
            ' FormattedString is returned as it stands.
            If Not Me.UserGetFormattedValue("Manager_EWCRegistrationCategory", FormattedString) Then
                ' User Code didn't handle it, now we do it
                If (Manager_EWCRegistrationCategory And 0) <> 0 Then
                    ' The separator goes in only once some name is already present, so a single
                    ' set bit never produces a leading " And ".
                    If FormattedString <> "" Then
                        FormattedString &= " And "
                    End If
                    FormattedString &= "None"
                End If
                ' Bits are tested in this listed order, not in numeric order, and the names come
                ' out in the same order. So 130 (2 + 128) gives "Youth Worker And
                ' IndependantSchoolTeacher", because 128 is tested before 2.
                If (Manager_EWCRegistrationCategory And 1) <> 0 Then
                    If FormattedString <> "" Then
                        FormattedString &= " And "
                    End If
                    FormattedString &= "SchoolTeacher"
                End If
                If (Manager_EWCRegistrationCategory And 1024) <> 0 Then
                    If FormattedString <> "" Then
                        FormattedString &= " And "
                    End If
                    FormattedString &= "Independent Special Post-16 Institution Learning Support Worker"
                End If
                If (Manager_EWCRegistrationCategory And 128) <> 0 Then
                    If FormattedString <> "" Then
                        FormattedString &= " And "
                    End If
                    FormattedString &= "Youth Worker"
                End If
                If (Manager_EWCRegistrationCategory And 16) <> 0 Then
                    If FormattedString <> "" Then
                        FormattedString &= " And "
                    End If
                    FormattedString &= "Principals and senior leaders in further education"
                End If
                If (Manager_EWCRegistrationCategory And 2) <> 0 Then
                    If FormattedString <> "" Then
                        FormattedString &= " And "
                    End If
                    FormattedString &= "IndependantSchoolTeacher"
                End If
                If (Manager_EWCRegistrationCategory And 2048) <> 0 Then
                    If FormattedString <> "" Then
                        FormattedString &= " And "
                    End If
                    FormattedString &= "FE Learning Support Worker"
                End If
                If (Manager_EWCRegistrationCategory And 256) <> 0 Then
                    If FormattedString <> "" Then
                        FormattedString &= " And "
                    End If
                    FormattedString &= "School Learning Support Worker"
                End If
                If (Manager_EWCRegistrationCategory And 32) <> 0 Then
                    If FormattedString <> "" Then
                        FormattedString &= " And "
                    End If
                    FormattedString &= "Adult learning practitioners"
                End If
                If (Manager_EWCRegistrationCategory And 4) <> 0 Then
                    If FormattedString <> "" Then
                        FormattedString &= " And "
                    End If
                    FormattedString &= "Independent Special Post-16 Institution Teacher"
                End If
                If (Manager_EWCRegistrationCategory And 4096) <> 0 Then
                    If FormattedString <> "" Then
                        FormattedString &= " And "
                    End If
                    FormattedString &= "Youth Support Worker"
                End If
                If (Manager_EWCRegistrationCategory And 512) <> 0 Then
                    If FormattedString <> "" Then
                        FormattedString &= " And "
                    End If
                    FormattedString &= "Independent School Learning Support Worker"
                End If
                If (Manager_EWCRegistrationCategory And 64) <> 0 Then
                    If FormattedString <> "" Then
                        FormattedString &= " And "
                    End If
                    FormattedString &= "Work Based Learning Practitioner"
                End If
                If (Manager_EWCRegistrationCategory And 8) <> 0 Then
                    If FormattedString <> "" Then
                        FormattedString &= " And "
                    End If
                    FormattedString &= "FE Teacher"
                End If
            End If

            Return FormattedString
        End Get
    End Property
    ''' <summary>
    ''' User code first, then the translation for key "EWCRegistrationCategory".
    ''' </summary>
    Public ReadOnly Property Manager_EWCRegistrationCategory_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not Me.UserGetLabelDsc("Manager_EWCRegistrationCategory", LabelDsc) Then
                ' User code didn't handle it.  We handle it
                LabelDsc = XperiosLanguage.GetLanguageString("EWCRegistrationCategory", "EWCRegistration Category")
            End If

            Return LabelDsc

        End Get
    End Property

    ''' <summary>
    ''' Hide or Show from user code wins. With Notspecified, View mode hides the field when no bit
    ''' is set and every other mode shows it.
    ''' </summary>
    Public ReadOnly Property Manager_EWCRegistrationCategory_Visible As Boolean
        Get
            '   Check the code to see if we are hiding  - if so then force return false, manager can't see the field
            Select Case MyBase.UserCodeCheckVisibility("Manager_EWCRegistrationCategory")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    '   Not tagged, can be seen/displayed in all view modes (unless it is a primary key)
                    Select Case Me.ViewMode
                        Case VIEWMODE.View
                            ' if no value then don't show it.
                            If Me.Manager_EWCRegistrationCategory = 0 Then
                                Return False
                            Else
                                Return True
                            End If

                        Case Else
                            Return True
                    End Select

            End Select

            Return False

        End Get
    End Property
    ''' <summary>
    ''' Per-category visibility ignores ViewMode and whether this category's bit is set. Unless user
    ''' code returns Hide, the option is shown.
    ''' </summary>
    Public ReadOnly Property Manager_EWCRegistrationCategory_None_Visible As Boolean
        Get
            '   Check the code to see if we are hiding  - if so then force return false, manager can't see the field
            Select Case MyBase.UserCodeCheckVisibility("Manager_EWCRegistrationCategory_None")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True

            End Select

            ' Any result other than Hide, Show or Notspecified hides the option.
            Return False

        End Get
    End Property
    ''' <summary>
    ''' Shown unless user code returns Hide. The SchoolTeacher bit is not consulted.
    ''' </summary>
    Public ReadOnly Property Manager_EWCRegistrationCategory_SchoolTeacher_Visible As Boolean
        Get
            '   Check the code to see if we are hiding  - if so then force return false, manager can't see the field
            Select Case MyBase.UserCodeCheckVisibility("Manager_EWCRegistrationCategory_SchoolTeacher")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True

            End Select

            Return False

        End Get
    End Property
    Public ReadOnly Property Manager_EWCRegistrationCategory_IndependentSpecialPost16InstitutionLearningSupportWorker_Visible As Boolean
        Get
            '   Check the code to see if we are hiding  - if so then force return false, manager can't see the field
            Select Case MyBase.UserCodeCheckVisibility("Manager_EWCRegistrationCategory_IndependentSpecialPost16InstitutionLearningSupportWorker")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True

            End Select

            Return False

        End Get
    End Property
    Public ReadOnly Property Manager_EWCRegistrationCategory_YouthWorker_Visible As Boolean
        Get
            '   Check the code to see if we are hiding  - if so then force return false, manager can't see the field
            Select Case MyBase.UserCodeCheckVisibility("Manager_EWCRegistrationCategory_YouthWorker")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True

            End Select

            Return False

        End Get
    End Property
    Public ReadOnly Property Manager_EWCRegistrationCategory_PrincipalsAndSeniorLeadersInFE_Visible As Boolean
        Get
            '   Check the code to see if we are hiding  - if so then force return false, manager can't see the field
            Select Case MyBase.UserCodeCheckVisibility("Manager_EWCRegistrationCategory_PrincipalsAndSeniorLeadersInFE")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True

            End Select

            Return False

        End Get
    End Property
    Public ReadOnly Property Manager_EWCRegistrationCategory_IndependantSchoolTeacher_Visible As Boolean
        Get
            '   Check the code to see if we are hiding  - if so then force return false, manager can't see the field
            Select Case MyBase.UserCodeCheckVisibility("Manager_EWCRegistrationCategory_IndependantSchoolTeacher")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True

            End Select

            Return False

        End Get
    End Property
    Public ReadOnly Property Manager_EWCRegistrationCategory_FELearningSupportWorker_Visible As Boolean
        Get
            '   Check the code to see if we are hiding  - if so then force return false, manager can't see the field
            Select Case MyBase.UserCodeCheckVisibility("Manager_EWCRegistrationCategory_FELearningSupportWorker")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True

            End Select

            Return False

        End Get
    End Property
    Public ReadOnly Property Manager_EWCRegistrationCategory_SchoolLearningSupportWorker_Visible As Boolean
        Get
            '   Check the code to see if we are hiding  - if so then force return false, manager can't see the field
            Select Case MyBase.UserCodeCheckVisibility("Manager_EWCRegistrationCategory_SchoolLearningSupportWorker")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True

            End Select

            Return False

        End Get
    End Property
    Public ReadOnly Property Manager_EWCRegistrationCategory_AdultLearningPractitioners_Visible As Boolean
        Get
            '   Check the code to see if we are hiding  - if so then force return false, manager can't see the field
            Select Case MyBase.UserCodeCheckVisibility("Manager_EWCRegistrationCategory_AdultLearningPractitioners")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True

            End Select

            Return False

        End Get
    End Property
    Public ReadOnly Property Manager_EWCRegistrationCategory_IndependentSpecialPost16InstitutionTeacher_Visible As Boolean
        Get
            '   Check the code to see if we are hiding  - if so then force return false, manager can't see the field
            Select Case MyBase.UserCodeCheckVisibility("Manager_EWCRegistrationCategory_IndependentSpecialPost16InstitutionTeacher")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True

            End Select

            Return False

        End Get
    End Property
    Public ReadOnly Property Manager_EWCRegistrationCategory_YouthSupportWorker_Visible As Boolean
        Get
            '   Check the code to see if we are hiding  - if so then force return false, manager can't see the field
            Select Case MyBase.UserCodeCheckVisibility("Manager_EWCRegistrationCategory_YouthSupportWorker")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True

            End Select

            Return False

        End Get
    End Property
    Public ReadOnly Property Manager_EWCRegistrationCategory_IndependentSchoolLearningSupportWorker_Visible As Boolean
        Get
            '   Check the code to see if we are hiding  - if so then force return false, manager can't see the field
            Select Case MyBase.UserCodeCheckVisibility("Manager_EWCRegistrationCategory_IndependentSchoolLearningSupportWorker")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True

            End Select

            Return False

        End Get
    End Property
    Public ReadOnly Property Manager_EWCRegistrationCategory_WorkBasedLearningPractitioner_Visible As Boolean
        Get
            '   Check the code to see if we are hiding  - if so then force return false, manager can't see the field
            Select Case MyBase.UserCodeCheckVisibility("Manager_EWCRegistrationCategory_WorkBasedLearningPractitioner")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True

            End Select

            Return False

        End Get
    End Property
    ''' <summary>
    ''' Shown unless user code returns Hide. The FETeacher bit is not consulted.
    ''' </summary>
    Public ReadOnly Property Manager_EWCRegistrationCategory_FETeacher_Visible As Boolean
        Get
            '   Check the code to see if we are hiding  - if so then force return false, manager can't see the field
            Select Case MyBase.UserCodeCheckVisibility("Manager_EWCRegistrationCategory_FETeacher")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True

            End Select

            Return False

        End Get
    End Property
    <VSEditor("tblTeacher", "SafeguardingTraining")>
    Public ReadOnly Property Manager_SafeguardingTraining As Date?
        Get
            ' Design mode returns a fixed sample date before Manager_TeacherLK is read.
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            End If

            Return Manager_TeacherLK?.SafeguardingTraining
        End Get
    End Property

    ''' <summary>
    ''' User code first, then "dd-MMM-yy" in the UI culture, and an empty string for Nothing.
    ''' </summary>
    Public ReadOnly Property Manager_SafeguardingTraining_Formatted As String
        Get
            Dim FormattedString As String = ""
            If Not Me.UserGetFormattedValue("Manager_SafeguardingTraining", FormattedString) Then
                ' User Code didn't handle it, now we do it
                If Manager_SafeguardingTraining IsNot Nothing Then
                    Return String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture,
                            "{0:dd-MMM-yy}",
                            Manager_SafeguardingTraining)
                End If
            End If

            Return FormattedString
        End Get
    End Property

    ''' <summary>
    ''' User code first, then the translation for key "SafeguardingTraining".
    ''' </summary>
    Public ReadOnly Property Manager_SafeguardingTraining_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not Me.UserGetLabelDsc("Manager_SafeguardingTraining", LabelDsc) Then
                ' User code didn't handle it.  We handle it
                LabelDsc = XperiosLanguage.GetLanguageString("SafeguardingTraining", "Safeguarding Training")
            End If

            Return LabelDsc

        End Get
    End Property
    ''' <summary>
    ''' User code overrides, and with Notspecified View mode hides a Nothing date.
    ''' </summary>
    Public ReadOnly Property Manager_SafeguardingTraining_Visible As Boolean
        Get
            '   Check the code to see if we are hiding  - if so then force return false, manager can't see the field
            Select Case MyBase.UserCodeCheckVisibility("Manager_SafeguardingTraining")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    '   Not tagged, can be seen/displayed in all view modes (unless it is a primary key)
                    Select Case Me.ViewMode
                        Case VIEWMODE.View
                            ' if no value then don't show it.
                            If Me.Manager_SafeguardingTraining Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If

                        Case Else
                            Return True
                    End Select

            End Select

            ' Any other result hides the field.
            Return False

        End Get
    End Property
    <VSEditor("tblTeacher", "LastObservation")>
    Public ReadOnly Property Manager_LastObservation As Date?
        Get
            ' Design mode returns a fixed sample date before Manager_TeacherLK is read.
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            End If

            ' Nothing when Manager_TeacherLK is Nothing.
            Return Manager_TeacherLK?.LastObservation
        End Get
    End Property
#End Region


End Class
