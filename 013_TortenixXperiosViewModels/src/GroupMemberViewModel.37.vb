' Exposes pupil fields of a group member as read-only view-model properties. Each field has a
' localisable label and a visibility flag, and each date also has a formatted text form. Every
' value getter returns a fixed literal in design mode; otherwise it reads the matching member of
' the object returned by PupilID_PupilLK, giving Nothing or False when that object is missing.
' Label getters try UserGetLabelDsc first and only then call XperiosLanguage. Visibility getters
' let UserCodeCheckVisibility force Hide or Show; when it reports Notspecified, Boolean fields are
' shown in every mode, while string and date fields are hidden in Detail mode when empty.
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Public Partial Class GroupMemberViewModel

#Region "From PupilViewModel"
#Region "PupilID_MatureStudent"
    ''' <summary>Gets the label for this property</summary>
    Public ReadOnly Property PupilID_MatureStudent_Label As String
        Get
            ' Descr starts empty and is passed with the key "PupilID_MatureStudent", the same key
            ' the Visible getter below uses, so one customisation name covers both the caption and
            ' the visibility of this field.
            Dim Descr As String = ""
            If Me.UserGetLabelDsc("PupilID_MatureStudent", Descr) = False Then
                ' Reached only when UserGetLabelDsc returns False; the language lookup is given
                ' the shorter key "MatureStudent" together with the text "Mature Student", so the
                ' caption never comes back from this branch as the empty Descr.
                Return XperiosLanguage.GetLanguageString("MatureStudent", "Mature Student")
            End If
            ' Reached only when UserGetLabelDsc returned True, so whatever Descr holds after that
            ' call is the caption; if the call left Descr unchanged, the caption is the empty
            ' string.
            Return Descr
        End Get
    End Property

    ''' <summary>Is the field visible based on customisation</summary>
    Public ReadOnly Property PupilID_MatureStudent_Visible As Boolean
        Get
            ' This region has no value property of its own, so unlike the string and date Visible
            ' getters this one never reads a field value; only the customisation result and the
            ' view mode decide.
            Dim Check = Me.UserCodeCheckVisibility("PupilID_MatureStudent")
            ' Hide and Show override the view mode entirely, and any result other than the three
            ' named members falls to Case Else and hides the field.
            Select Case Check
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Both branches of this inner Select return True, so with no customisation the
                    ' field shows in Detail mode and in every other mode alike.
                    Select Case Me.ViewMode
                        Case ScreenMode.Detail
                            'Boolean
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
#Region "PupilID_Pronouns"
    ''' <summary>String value of property</summary>
    <VSEditor("tblPupil", "Pronouns", MaxLength:=30)>
    Public ReadOnly Property PupilID_Pronouns As String
        Get
            ' Design mode returns a fixed literal before PupilID_PupilLK is called, so no record
            ' access happens while a designer renders the view.
            If Bootstrapper.IsDesignMode = True Then
                Return "(Pronouns Value)"
            End If

            ' PupilID_PupilLK is called with parentheses in the string getters and without them in
            ' the Boolean and date getters; Visual Basic treats both forms as the same
            ' parameterless member access.
            Dim lPupilLK = Me.PupilID_PupilLK()
            If lPupilLK Is Nothing Then
                ' A missing object yields Nothing rather than an empty string, and callers
                ' comparing with "" still match it, because Visual Basic string equality treats
                ' Nothing and "" as equal.
                Return Nothing
            Else
                ' The attribute above records a MaxLength of 30 for this column, but this getter
                ' neither trims nor checks the length of what the object returns.
                Return lPupilLK.Pronouns
            End If
        End Get
    End Property


    ''' <summary>Gets the label for this property</summary>
    Public ReadOnly Property PupilID_Pronouns_Label As String
        Get
            Dim Descr As String = ""
            ' Same two-step caption lookup as every label here: the customised description wins,
            ' and the language string keyed "Pronouns" is used only when UserGetLabelDsc returns
            ' False.
            If Me.UserGetLabelDsc("PupilID_Pronouns", Descr) = False Then
                Return XperiosLanguage.GetLanguageString("Pronouns", "Pronouns")
            End If
            Return Descr
        End Get
    End Property

    ''' <summary>Is the field visible based on customisation</summary>
    Public ReadOnly Property PupilID_Pronouns_Visible As Boolean
        Get
            ' The customisation check comes first, so a Hide or Show result returns without ever
            ' reading PupilID_Pronouns or calling PupilID_PupilLK.
            Dim Check = Me.UserCodeCheckVisibility("PupilID_Pronouns")
            Select Case Check
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ScreenMode.Detail
                            ' Example: with no object the value getter returns Nothing, Nothing =
                            ' "" is True in Visual Basic, and the field is hidden; a stored value
                            ' such as "they" makes the comparison False and the field shows.
                            If Me.PupilID_Pronouns = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        ' Any mode other than Detail shows the field regardless of its value, so
                        ' an empty Pronouns still appears there.
                        Case Else
                            Return True
                    End Select
                Case Else
                    ' An unrecognised visibility result hides the field rather than showing it.
                    Return False
            End Select
        End Get
    End Property
#End Region
#Region "PupilID_GenderSelfIdentify"
    ''' <summary>String value of property</summary>
    <VSEditor("tblPupil", "GenderSelfIdentify", MaxLength:=30)>
    Public ReadOnly Property PupilID_GenderSelfIdentify As String
        Get
            ' Returns early with a fixed literal in design mode, so PupilID_PupilLK is never
            ' reached from a designer.
            If Bootstrapper.IsDesignMode = True Then
                Return "(GenderSelfIdentify Value)"
            End If

            ' Each read calls PupilID_PupilLK afresh; the Visible getter below reads this property
            ' again, so a Detail-mode visibility check costs one more call to it.
            Dim lPupilLK = Me.PupilID_PupilLK()
            If lPupilLK Is Nothing Then
                ' Nothing here makes the Detail-mode check below hide the field, the same as a
                ' stored empty string.
                Return Nothing
            Else
                ' The value is passed through unchanged; the MaxLength of 30 in the attribute is
                ' not applied here.
                Return lPupilLK.GenderSelfIdentify
            End If
        End Get
    End Property


    ''' <summary>Gets the label for this property</summary>
    Public ReadOnly Property PupilID_GenderSelfIdentify_Label As String
        Get
            Dim Descr As String = ""
            ' The customisation key keeps the PupilID_ prefix while the language key is the bare
            ' column name "GenderSelfIdentify"; both must be kept in step if the field is renamed.
            If Me.UserGetLabelDsc("PupilID_GenderSelfIdentify", Descr) = False Then
                Return XperiosLanguage.GetLanguageString("GenderSelfIdentify", "Gender Self Identify")
            End If
            Return Descr
        End Get
    End Property

    ''' <summary>Is the field visible based on customisation</summary>
    Public ReadOnly Property PupilID_GenderSelfIdentify_Visible As Boolean
        Get
            ' Hide or Show from customisation returns before the value is read.
            Dim Check = Me.UserCodeCheckVisibility("PupilID_GenderSelfIdentify")
            Select Case Check
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ScreenMode.Detail
                            ' Empty and Nothing are treated alike here, so a pupil with no object
                            ' behind PupilID_PupilLK has this field hidden in Detail mode.
                            If Me.PupilID_GenderSelfIdentify = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            ' Outside Detail mode the field shows even when it holds no text.
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region
#Region "PupilID_EthnicitySelfIdentify"
    ''' <summary>String value of property</summary>
    <VSEditor("tblPupil", "EthnicitySelfIdentify", MaxLength:=30)>
    Public ReadOnly Property PupilID_EthnicitySelfIdentify As String
        Get
            ' Design mode skips the lookup and returns a fixed literal.
            If Bootstrapper.IsDesignMode = True Then
                Return "(EthnicitySelfIdentify Value)"
            End If

            ' The object returned by PupilID_PupilLK is the only source for this value; no value
            ' is stored in this file.
            Dim lPupilLK = Me.PupilID_PupilLK()
            If lPupilLK Is Nothing Then
                ' Nothing for a missing object, which the Visible getter treats as empty.
                Return Nothing
            Else
                Return lPupilLK.EthnicitySelfIdentify
            End If
        End Get
    End Property


    ''' <summary>Gets the label for this property</summary>
    Public ReadOnly Property PupilID_EthnicitySelfIdentify_Label As String
        Get
            Dim Descr As String = ""
            If Me.UserGetLabelDsc("PupilID_EthnicitySelfIdentify", Descr) = False Then
                ' Used only when no customised description exists for
                ' "PupilID_EthnicitySelfIdentify".
                Return XperiosLanguage.GetLanguageString("EthnicitySelfIdentify", "Ethnicity Self Identify")
            End If
            Return Descr
        End Get
    End Property

    ''' <summary>Is the field visible based on customisation</summary>
    Public ReadOnly Property PupilID_EthnicitySelfIdentify_Visible As Boolean
        Get
            ' Customisation decides first; the view mode is consulted only for Notspecified.
            Dim Check = Me.UserCodeCheckVisibility("PupilID_EthnicitySelfIdentify")
            Select Case Check
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ScreenMode.Detail
                            ' In Detail mode a value of Nothing or "" hides the field, and any
                            ' non-empty text shows it.
                            If Me.PupilID_EthnicitySelfIdentify = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    ' Any other visibility result hides the field.
                    Return False
            End Select
        End Get
    End Property
#End Region
#Region "PupilID_FSM"
    ''' <summary>Boolean value of property</summary>
    <VSEditor("tblPupil", "FSM")>
    Public ReadOnly Property PupilID_FSM As Boolean
        Get
            ' Boolean getters return False both in design mode and when the object is missing, so
            ' a False read here can mean a stored False, no object, or the designer.
            If Bootstrapper.IsDesignMode = True Then
                Return False
            End If

            ' Called without parentheses, which Visual Basic resolves to the same member call used
            ' by the string getters.
            Dim lPupilLK = Me.PupilID_PupilLK
            If lPupilLK Is Nothing Then
                Return False
            Else
                ' A missing object and a stored False both yield False, so callers cannot tell the
                ' two apart from this property.
                Return lPupilLK.FSM
            End If
        End Get
    End Property


    ''' <summary>Gets the label for this property</summary>
    Public ReadOnly Property PupilID_FSM_Label As String
        Get
            Dim Descr As String = ""
            ' The language key "FSM" is passed with the identical text "FSM"; a customised
            ' description from UserGetLabelDsc takes precedence.
            If Me.UserGetLabelDsc("PupilID_FSM", Descr) = False Then
                Return XperiosLanguage.GetLanguageString("FSM", "FSM")
            End If
            Return Descr
        End Get
    End Property

    ''' <summary>Is the field visible based on customisation</summary>
    Public ReadOnly Property PupilID_FSM_Visible As Boolean
        Get
            ' The value getter is never read here, since Boolean fields do not hide themselves
            ' when False.
            Dim Check = Me.UserCodeCheckVisibility("PupilID_FSM")
            Select Case Check
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Both view-mode branches return True, so a False FSM value is still shown in
                    ' Detail mode when nothing is customised.
                    Select Case Me.ViewMode
                        Case ScreenMode.Detail
                            'Boolean
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    ' Unrecognised visibility results hide the field.
                    Return False
            End Select
        End Get
    End Property
#End Region
#Region "PupilID_PupilPremium"
    ''' <summary>Boolean value of property</summary>
    <VSEditor("tblPupil", "PupilPremium")>
    Public ReadOnly Property PupilID_PupilPremium As Boolean
        Get
            ' Design mode yields False without calling PupilID_PupilLK.
            If Bootstrapper.IsDesignMode = True Then
                Return False
            End If

            Dim lPupilLK = Me.PupilID_PupilLK
            If lPupilLK Is Nothing Then
                ' No object means False, the same result as an unset flag.
                Return False
            Else
                Return lPupilLK.PupilPremium
            End If
        End Get
    End Property


    ''' <summary>Gets the label for this property</summary>
    Public ReadOnly Property PupilID_PupilPremium_Label As String
        Get
            Dim Descr As String = ""
            If Me.UserGetLabelDsc("PupilID_PupilPremium", Descr) = False Then
                ' Fallback caption key "PupilPremium" with the text "Pupil Premium", used only
                ' when no customised description is found.
                Return XperiosLanguage.GetLanguageString("PupilPremium", "Pupil Premium")
            End If
            Return Descr
        End Get
    End Property

    ''' <summary>Is the field visible based on customisation</summary>
    Public ReadOnly Property PupilID_PupilPremium_Visible As Boolean
        Get
            ' Customisation key is "PupilID_PupilPremium", matching the label lookup above.
            Dim Check = Me.UserCodeCheckVisibility("PupilID_PupilPremium")
            Select Case Check
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Both branches of this Select return True, so this flag shows in every mode
                    ' when nothing is customised.
                    Select Case Me.ViewMode
                        Case ScreenMode.Detail
                            'Boolean
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    ' Any other visibility result hides the field.
                    Return False
            End Select
        End Get
    End Property
#End Region
#Region "PupilID_ConsentDate1"
    ''' <summary>Date value of property</summary>
    <VSEditor("tblPupil", "ConsentDate1")>
    Public ReadOnly Property PupilID_ConsentDate1 As Date?
        Get
            ' The design-mode literal is a String returned from a Date? property, so Visual Basic
            ' converts it to a Date on each design-mode read.
            If Bootstrapper.IsDesignMode = True Then
                Return "01-Jan-2000"
            End If

            Dim lPupilLK = Me.PupilID_PupilLK
            If lPupilLK Is Nothing Then
                ' Return Nothing in a Date? getter gives a nullable with no value, which the
                ' Formatted and Visible getters test through HasValue rather than by comparing
                ' text.
                Return Nothing
            Else
                Return lPupilLK.ConsentDate1
            End If
        End Get
    End Property

    ''' <summary>Date in dd-MMM-yy format</summary>
    Public ReadOnly Property PupilID_ConsentDate1_Formatted As String
        Get
            'Default format
            Dim Formatted As String = ""
            ' UserGetFormattedValue gets the first say; the default pattern is applied only when
            ' it returns False, and otherwise whatever Formatted holds after the call is returned
            ' as is.
            If Me.UserGetFormattedValue("PupilID_ConsentDate1", Formatted) = False Then
                ' The date property is read twice, once for HasValue and once as the Format
                ' argument, so PupilID_PupilLK runs twice for one formatted read.
                If Me.PupilID_ConsentDate1.HasValue = True Then
                    ' The pattern dd-MMM-yy gives a two-digit day, the current UI culture's
                    ' abbreviated month name and a two-digit year, so day 7 renders as 07 and the
                    ' month text changes with the user's UI culture.
                    Formatted = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.PupilID_ConsentDate1)
                End If
            End If
            ' With no custom format and no date, the empty string is returned, not Nothing.
            Return Formatted
        End Get
    End Property

    ''' <summary>Gets the label for this property</summary>
    Public ReadOnly Property PupilID_ConsentDate1_Label As String
        Get
            Dim Descr As String = ""
            If Me.UserGetLabelDsc("PupilID_ConsentDate1", Descr) = False Then
                ' Fallback caption "Consent Date 1" under the language key "ConsentDate1".
                Return XperiosLanguage.GetLanguageString("ConsentDate1", "Consent Date 1")
            End If
            Return Descr
        End Get
    End Property

    ''' <summary>Is the field visible based on customisation</summary>
    Public ReadOnly Property PupilID_ConsentDate1_Visible As Boolean
        Get
            ' Hide or Show from customisation returns before the date is read.
            Dim Check = Me.UserCodeCheckVisibility("PupilID_ConsentDate1")
            Select Case Check
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ScreenMode.Detail
                            ' Dates use HasValue instead of an empty-string test, so a missing
                            ' object or a null column hides the field in Detail mode.
                            If Me.PupilID_ConsentDate1.HasValue = False Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            ' Outside Detail mode the field shows even with no date.
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region
#Region "PupilID_ConsentDate2"
    ''' <summary>Date value of property</summary>
    <VSEditor("tblPupil", "ConsentDate2")>
    Public ReadOnly Property PupilID_ConsentDate2 As Date?
        Get
            ' Same design-mode literal as the other consent dates, converted to a Date on return.
            If Bootstrapper.IsDesignMode = True Then
                Return "01-Jan-2000"
            End If

            Dim lPupilLK = Me.PupilID_PupilLK
            If lPupilLK Is Nothing Then
                ' No object means a nullable with no value, which hides the field in Detail mode
                ' and makes the formatted text empty.
                Return Nothing
            Else
                Return lPupilLK.ConsentDate2
            End If
        End Get
    End Property

    ''' <summary>Date in dd-MMM-yy format</summary>
    Public ReadOnly Property PupilID_ConsentDate2_Formatted As String
        Get
            'Default format
            Dim Formatted As String = ""
            ' A customised formatted value for "PupilID_ConsentDate2" replaces the default pattern
            ' entirely when UserGetFormattedValue returns True.
            If Me.UserGetFormattedValue("PupilID_ConsentDate2", Formatted) = False Then
                If Me.PupilID_ConsentDate2.HasValue = True Then
                    ' Formatting uses CurrentUICulture rather than CurrentCulture, so the month
                    ' abbreviation follows the display language.
                    Formatted = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.PupilID_ConsentDate2)
                End If
            End If
            ' Empty string when there is no date and no custom format.
            Return Formatted
        End Get
    End Property

    ''' <summary>Gets the label for this property</summary>
    Public ReadOnly Property PupilID_ConsentDate2_Label As String
        Get
            Dim Descr As String = ""
            If Me.UserGetLabelDsc("PupilID_ConsentDate2", Descr) = False Then
                ' Used only when no customised caption exists for this field.
                Return XperiosLanguage.GetLanguageString("ConsentDate2", "Consent Date 2")
            End If
            Return Descr
        End Get
    End Property

    ''' <summary>Is the field visible based on customisation</summary>
    Public ReadOnly Property PupilID_ConsentDate2_Visible As Boolean
        Get
            Dim Check = Me.UserCodeCheckVisibility("PupilID_ConsentDate2")
            Select Case Check
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ScreenMode.Detail
                            ' In Detail mode a null date hides the field; a present date shows it.
                            If Me.PupilID_ConsentDate2.HasValue = False Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    ' Unrecognised visibility results hide the field.
                    Return False
            End Select
        End Get
    End Property
#End Region
#Region "PupilID_ConsentDate3"
    ''' <summary>Date value of property</summary>
    <VSEditor("tblPupil", "ConsentDate3")>
    Public ReadOnly Property PupilID_ConsentDate3 As Date?
        Get
            ' Design mode returns the fixed literal without calling PupilID_PupilLK.
            If Bootstrapper.IsDesignMode = True Then
                Return "01-Jan-2000"
            End If

            Dim lPupilLK = Me.PupilID_PupilLK
            If lPupilLK Is Nothing Then
                Return Nothing
            Else
                ' The nullable date is passed through unchanged from the object.
                Return lPupilLK.ConsentDate3
            End If
        End Get
    End Property

    ''' <summary>Date in dd-MMM-yy format</summary>
    Public ReadOnly Property PupilID_ConsentDate3_Formatted As String
        Get
            'Default format
            Dim Formatted As String = ""
            ' Custom formatting is tried first, and the default pattern below runs only when it is
            ' absent.
            If Me.UserGetFormattedValue("PupilID_ConsentDate3", Formatted) = False Then
                If Me.PupilID_ConsentDate3.HasValue = True Then
                    ' As with the other dates, PupilID_ConsentDate3 is evaluated again here after
                    ' the HasValue test.
                    Formatted = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.PupilID_ConsentDate3)
                End If
            End If
            Return Formatted
        End Get
    End Property

    ''' <summary>Gets the label for this property</summary>
    Public ReadOnly Property PupilID_ConsentDate3_Label As String
        Get
            Dim Descr As String = ""
            If Me.UserGetLabelDsc("PupilID_ConsentDate3", Descr) = False Then
                ' Language key "ConsentDate3" with the text "Consent Date 3".
                Return XperiosLanguage.GetLanguageString("ConsentDate3", "Consent Date 3")
            End If
            Return Descr
        End Get
    End Property

    ''' <summary>Is the field visible based on customisation</summary>
    Public ReadOnly Property PupilID_ConsentDate3_Visible As Boolean
        Get
            Dim Check = Me.UserCodeCheckVisibility("PupilID_ConsentDate3")
            Select Case Check
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ScreenMode.Detail
                            ' Null dates are hidden in Detail mode only.
                            If Me.PupilID_ConsentDate3.HasValue = False Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region
#Region "PupilID_ConsentDate4"
    ''' <summary>Date value of property</summary>
    <VSEditor("tblPupil", "ConsentDate4")>
    Public ReadOnly Property PupilID_ConsentDate4 As Date?
        Get
            ' Fixed literal in design mode, converted to a Date on return.
            If Bootstrapper.IsDesignMode = True Then
                Return "01-Jan-2000"
            End If

            Dim lPupilLK = Me.PupilID_PupilLK
            If lPupilLK Is Nothing Then
                ' Missing object gives a date with no value.
                Return Nothing
            Else
                Return lPupilLK.ConsentDate4
            End If
        End Get
    End Property

    ''' <summary>Date in dd-MMM-yy format</summary>
    Public ReadOnly Property PupilID_ConsentDate4_Formatted As String
        Get
            'Default format
            Dim Formatted As String = ""
            ' The default pattern applies only when UserGetFormattedValue returns False for
            ' "PupilID_ConsentDate4".
            If Me.UserGetFormattedValue("PupilID_ConsentDate4", Formatted) = False Then
                If Me.PupilID_ConsentDate4.HasValue = True Then
                    Formatted = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.PupilID_ConsentDate4)
                End If
            End If
            ' Empty when neither a custom value nor a date is available.
            Return Formatted
        End Get
    End Property

    ''' <summary>Gets the label for this property</summary>
    Public ReadOnly Property PupilID_ConsentDate4_Label As String
        Get
            Dim Descr As String = ""
            If Me.UserGetLabelDsc("PupilID_ConsentDate4", Descr) = False Then
                ' Fallback caption "Consent Date 4".
                Return XperiosLanguage.GetLanguageString("ConsentDate4", "Consent Date 4")
            End If
            Return Descr
        End Get
    End Property

    ''' <summary>Is the field visible based on customisation</summary>
    Public ReadOnly Property PupilID_ConsentDate4_Visible As Boolean
        Get
            Dim Check = Me.UserCodeCheckVisibility("PupilID_ConsentDate4")
            Select Case Check
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ScreenMode.Detail
                            ' In Detail mode the field hides when the date has no value.
                            If Me.PupilID_ConsentDate4.HasValue = False Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            ' Any mode other than Detail shows it regardless.
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region
#Region "PupilID_ConsentDate5"
    ''' <summary>Date value of property</summary>
    <VSEditor("tblPupil", "ConsentDate5")>
    Public ReadOnly Property PupilID_ConsentDate5 As Date?
        Get
            ' Design mode returns early with the fixed literal.
            If Bootstrapper.IsDesignMode = True Then
                Return "01-Jan-2000"
            End If

            Dim lPupilLK = Me.PupilID_PupilLK
            If lPupilLK Is Nothing Then
                ' Nothing becomes an empty nullable date here.
                Return Nothing
            Else
                Return lPupilLK.ConsentDate5
            End If
        End Get
    End Property

    ''' <summary>Date in dd-MMM-yy format</summary>
    Public ReadOnly Property PupilID_ConsentDate5_Formatted As String
        Get
            'Default format
            Dim Formatted As String = ""
            ' Custom formatting for "PupilID_ConsentDate5" wins over the default pattern.
            If Me.UserGetFormattedValue("PupilID_ConsentDate5", Formatted) = False Then
                If Me.PupilID_ConsentDate5.HasValue = True Then
                    ' Two-digit day, UI-culture month abbreviation, two-digit year.
                    Formatted = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.PupilID_ConsentDate5)
                End If
            End If
            Return Formatted
        End Get
    End Property

    ''' <summary>Gets the label for this property</summary>
    Public ReadOnly Property PupilID_ConsentDate5_Label As String
        Get
            Dim Descr As String = ""
            If Me.UserGetLabelDsc("PupilID_ConsentDate5", Descr) = False Then
                ' Language key "ConsentDate5" with the text "Consent Date 5".
                Return XperiosLanguage.GetLanguageString("ConsentDate5", "Consent Date 5")
            End If
            Return Descr
        End Get
    End Property

    ''' <summary>Is the field visible based on customisation</summary>
    Public ReadOnly Property PupilID_ConsentDate5_Visible As Boolean
        Get
            Dim Check = Me.UserCodeCheckVisibility("PupilID_ConsentDate5")
            Select Case Check
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ScreenMode.Detail
                            ' Null dates hide the field in Detail mode.
                            If Me.PupilID_ConsentDate5.HasValue = False Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region
#Region "PupilID_ConsentDate6"
    ''' <summary>Date value of property</summary>
    <VSEditor("tblPupil", "ConsentDate6")>
    Public ReadOnly Property PupilID_ConsentDate6 As Date?
        Get
            ' Same design-mode literal as the other five consent dates.
            If Bootstrapper.IsDesignMode = True Then
                Return "01-Jan-2000"
            End If

            Dim lPupilLK = Me.PupilID_PupilLK
            If lPupilLK Is Nothing Then
                ' A missing object gives a nullable with no value.
                Return Nothing
            Else
                Return lPupilLK.ConsentDate6
            End If
        End Get
    End Property

    ''' <summary>Date in dd-MMM-yy format</summary>
    Public ReadOnly Property PupilID_ConsentDate6_Formatted As String
        Get
            'Default format
            Dim Formatted As String = ""
            ' The default formatting runs only when no custom value is supplied.
            If Me.UserGetFormattedValue("PupilID_ConsentDate6", Formatted) = False Then
                If Me.PupilID_ConsentDate6.HasValue = True Then
                    ' PupilID_ConsentDate6 is read a second time here for the argument.
                    Formatted = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.PupilID_ConsentDate6)
                End If
            End If
            Return Formatted
        End Get
    End Property

    ''' <summary>Gets the label for this property</summary>
    Public ReadOnly Property PupilID_ConsentDate6_Label As String
        Get
            Dim Descr As String = ""
            If Me.UserGetLabelDsc("PupilID_ConsentDate6", Descr) = False Then
                ' Fallback caption "Consent Date 6".
                Return XperiosLanguage.GetLanguageString("ConsentDate6", "Consent Date 6")
            End If
            Return Descr
        End Get
    End Property

    ''' <summary>Is the field visible based on customisation</summary>
    Public ReadOnly Property PupilID_ConsentDate6_Visible As Boolean
        Get
            Dim Check = Me.UserCodeCheckVisibility("PupilID_ConsentDate6")
            Select Case Check
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ScreenMode.Detail
                            ' A null date hides the field in Detail mode.
                            If Me.PupilID_ConsentDate6.HasValue = False Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    ' Unrecognised visibility results hide the field.
                    Return False
            End Select
        End Get
    End Property
#End Region
#Region "PupilID_ConsentGiven1"
    ''' <summary>Boolean value of property</summary>
    <VSEditor("tblPupil", "ConsentGiven1")>
    Public ReadOnly Property PupilID_ConsentGiven1 As Boolean
        Get
            ' Design mode and a missing object both give False for this flag.
            If Bootstrapper.IsDesignMode = True Then
                Return False
            End If

            Dim lPupilLK = Me.PupilID_PupilLK
            If lPupilLK Is Nothing Then
                Return False
            Else
                ' The stored flag is passed through unchanged.
                Return lPupilLK.ConsentGiven1
            End If
        End Get
    End Property


    ''' <summary>Gets the label for this property</summary>
    Public ReadOnly Property PupilID_ConsentGiven1_Label As String
        Get
            Dim Descr As String = ""
            If Me.UserGetLabelDsc("PupilID_ConsentGiven1", Descr) = False Then
                ' Language key "ConsentGiven1" with the text "Consent Given 1", used only when no
                ' customised description exists.
                Return XperiosLanguage.GetLanguageString("ConsentGiven1", "Consent Given 1")
            End If
            Return Descr
        End Get
    End Property

    ''' <summary>Is the field visible based on customisation</summary>
    Public ReadOnly Property PupilID_ConsentGiven1_Visible As Boolean
        Get
            Dim Check = Me.UserCodeCheckVisibility("PupilID_ConsentGiven1")
            Select Case Check
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Both branches return True, so this flag is shown in every mode unless
                    ' customisation hides it.
                    Select Case Me.ViewMode
                        Case ScreenMode.Detail
                            'Boolean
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
#Region "PupilID_ConsentGiven2"
    ''' <summary>Boolean value of property</summary>
    <VSEditor("tblPupil", "ConsentGiven2")>
    Public ReadOnly Property PupilID_ConsentGiven2 As Boolean
        Get
            ' False in design mode without calling PupilID_PupilLK.
            If Bootstrapper.IsDesignMode = True Then
                Return False
            End If

            Dim lPupilLK = Me.PupilID_PupilLK
            If lPupilLK Is Nothing Then
                ' No object reads the same as consent not given.
                Return False
            Else
                Return lPupilLK.ConsentGiven2
            End If
        End Get
    End Property


    ''' <summary>Gets the label for this property</summary>
    Public ReadOnly Property PupilID_ConsentGiven2_Label As String
        Get
            Dim Descr As String = ""
            If Me.UserGetLabelDsc("PupilID_ConsentGiven2", Descr) = False Then
                ' Fallback caption "Consent Given 2".
                Return XperiosLanguage.GetLanguageString("ConsentGiven2", "Consent Given 2")
            End If
            Return Descr
        End Get
    End Property

    ''' <summary>Is the field visible based on customisation</summary>
    Public ReadOnly Property PupilID_ConsentGiven2_Visible As Boolean
        Get
            Dim Check = Me.UserCodeCheckVisibility("PupilID_ConsentGiven2")
            Select Case Check
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' The flag shows in all modes when nothing is customised, whatever its value.
                    Select Case Me.ViewMode
                        Case ScreenMode.Detail
                            'Boolean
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
#Region "PupilID_ConsentGiven3"
    ''' <summary>Boolean value of property</summary>
    <VSEditor("tblPupil", "ConsentGiven3")>
    Public ReadOnly Property PupilID_ConsentGiven3 As Boolean
        Get
            ' Design mode returns False early.
            If Bootstrapper.IsDesignMode = True Then
                Return False
            End If

            Dim lPupilLK = Me.PupilID_PupilLK
            If lPupilLK Is Nothing Then
                ' A missing object yields False.
                Return False
            Else
                Return lPupilLK.ConsentGiven3
            End If
        End Get
    End Property


    ''' <summary>Gets the label for this property</summary>
    Public ReadOnly Property PupilID_ConsentGiven3_Label As String
        Get
            Dim Descr As String = ""
            If Me.UserGetLabelDsc("PupilID_ConsentGiven3", Descr) = False Then
                ' Fallback caption "Consent Given 3".
                Return XperiosLanguage.GetLanguageString("ConsentGiven3", "Consent Given 3")
            End If
            Return Descr
        End Get
    End Property

    ''' <summary>Is the field visible based on customisation</summary>
    Public ReadOnly Property PupilID_ConsentGiven3_Visible As Boolean
        Get
            Dim Check = Me.UserCodeCheckVisibility("PupilID_ConsentGiven3")
            Select Case Check
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Shown in every view mode when customisation is Notspecified.
                    Select Case Me.ViewMode
                        Case ScreenMode.Detail
                            'Boolean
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
#Region "PupilID_ConsentGiven4"
    ''' <summary>Boolean value of property</summary>
    <VSEditor("tblPupil", "ConsentGiven4")>
    Public ReadOnly Property PupilID_ConsentGiven4 As Boolean
        Get
            ' Design mode returns False without a lookup.
            If Bootstrapper.IsDesignMode = True Then
                Return False
            End If

            Dim lPupilLK = Me.PupilID_PupilLK
            If lPupilLK Is Nothing Then
                ' No object gives False, matching an unset flag.
                Return False
            Else
                Return lPupilLK.ConsentGiven4
            End If
        End Get
    End Property


    ''' <summary>Gets the label for this property</summary>
    Public ReadOnly Property PupilID_ConsentGiven4_Label As String
        Get
            Dim Descr As String = ""
            If Me.UserGetLabelDsc("PupilID_ConsentGiven4", Descr) = False Then
                ' Fallback caption "Consent Given 4".
                Return XperiosLanguage.GetLanguageString("ConsentGiven4", "Consent Given 4")
            End If
            Return Descr
        End Get
    End Property

    ''' <summary>Is the field visible based on customisation</summary>
    Public ReadOnly Property PupilID_ConsentGiven4_Visible As Boolean
        Get
            Dim Check = Me.UserCodeCheckVisibility("PupilID_ConsentGiven4")
            Select Case Check
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Both branches show the field.
                    Select Case Me.ViewMode
                        Case ScreenMode.Detail
                            'Boolean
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
#Region "PupilID_ConsentGiven5"
    ''' <summary>Boolean value of property</summary>
    <VSEditor("tblPupil", "ConsentGiven5")>
    Public ReadOnly Property PupilID_ConsentGiven5 As Boolean
        Get
            ' False in design mode.
            If Bootstrapper.IsDesignMode = True Then
                Return False
            End If

            Dim lPupilLK = Me.PupilID_PupilLK
            If lPupilLK Is Nothing Then
                ' Missing object yields False.
                Return False
            Else
                Return lPupilLK.ConsentGiven5
            End If
        End Get
    End Property


    ''' <summary>Gets the label for this property</summary>
    Public ReadOnly Property PupilID_ConsentGiven5_Label As String
        Get
            Dim Descr As String = ""
            If Me.UserGetLabelDsc("PupilID_ConsentGiven5", Descr) = False Then
                ' Fallback caption "Consent Given 5".
                Return XperiosLanguage.GetLanguageString("ConsentGiven5", "Consent Given 5")
            End If
            Return Descr
        End Get
    End Property

    ''' <summary>Is the field visible based on customisation</summary>
    Public ReadOnly Property PupilID_ConsentGiven5_Visible As Boolean
        Get
            Dim Check = Me.UserCodeCheckVisibility("PupilID_ConsentGiven5")
            Select Case Check
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Shown in all modes when nothing is customised.
                    Select Case Me.ViewMode
                        Case ScreenMode.Detail
                            'Boolean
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
#Region "PupilID_ConsentGiven6"
    ''' <summary>Boolean value of property</summary>
    <VSEditor("tblPupil", "ConsentGiven6")>
    Public ReadOnly Property PupilID_ConsentGiven6 As Boolean
        Get
            ' Design mode returns False before any lookup.
            If Bootstrapper.IsDesignMode = True Then
                Return False
            End If

            Dim lPupilLK = Me.PupilID_PupilLK
            If lPupilLK Is Nothing Then
                ' A missing object gives False.
                Return False
            Else
                Return lPupilLK.ConsentGiven6
            End If
        End Get
    End Property


    ''' <summary>Gets the label for this property</summary>
    Public ReadOnly Property PupilID_ConsentGiven6_Label As String
        Get
            Dim Descr As String = ""
            If Me.UserGetLabelDsc("PupilID_ConsentGiven6", Descr) = False Then
                ' Fallback caption "Consent Given 6".
                Return XperiosLanguage.GetLanguageString("ConsentGiven6", "Consent Given 6")
            End If
            Return Descr
        End Get
    End Property

    ''' <summary>Is the field visible based on customisation</summary>
    Public ReadOnly Property PupilID_ConsentGiven6_Visible As Boolean
        Get
            Dim Check = Me.UserCodeCheckVisibility("PupilID_ConsentGiven6")
            Select Case Check
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Shown in every mode when customisation is Notspecified.
                    Select Case Me.ViewMode
                        Case ScreenMode.Detail
                            'Boolean
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    ' Any other visibility result hides the field.
                    Return False
            End Select
        End Get
    End Property
#End Region
#Region "PupilID_DoctorsName"
    ''' <summary>String value of property</summary>
    <VSEditor("tblPupil", "DoctorsName", MaxLength:=256)>
    Public ReadOnly Property PupilID_DoctorsName As String
        Get
            ' Design mode returns a fixed literal without calling PupilID_PupilLK.
            If Bootstrapper.IsDesignMode = True Then
                Return "(DoctorsName Value)"
            End If

            Dim lPupilLK = Me.PupilID_PupilLK()
            If lPupilLK Is Nothing Then
                ' A missing object gives Nothing, which the Visible getter treats as empty.
                Return Nothing
            Else
                ' The attribute records a MaxLength of 256 for this column; the getter passes the
                ' text through without checking it.
                Return lPupilLK.DoctorsName
            End If
        End Get
    End Property


    ''' <summary>Gets the label for this property</summary>
    Public ReadOnly Property PupilID_DoctorsName_Label As String
        Get
            Dim Descr As String = ""
            If Me.UserGetLabelDsc("PupilID_DoctorsName", Descr) = False Then
                ' Language key "DoctorsName" with the text "Doctors Name", used only when no
                ' customised description is found.
                Return XperiosLanguage.GetLanguageString("DoctorsName", "Doctors Name")
            End If
            Return Descr
        End Get
    End Property

    ''' <summary>Is the field visible based on customisation</summary>
    Public ReadOnly Property PupilID_DoctorsName_Visible As Boolean
        Get
            Dim Check = Me.UserCodeCheckVisibility("PupilID_DoctorsName")
            Select Case Check
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ScreenMode.Detail
                            ' In Detail mode Nothing or "" hides the field, and any non-empty name
                            ' shows it.
                            If Me.PupilID_DoctorsName = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            ' Shown in other modes even when empty.
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region
#Region "PupilID_DoctorsSurgery"
    ''' <summary>String value of property</summary>
    <VSEditor("tblPupil", "DoctorsSurgery", MaxLength:=256)>
    Public ReadOnly Property PupilID_DoctorsSurgery As String
        Get
            ' Design mode skips the lookup with a fixed literal.
            If Bootstrapper.IsDesignMode = True Then
                Return "(DoctorsSurgery Value)"
            End If

            Dim lPupilLK = Me.PupilID_PupilLK()
            If lPupilLK Is Nothing Then
                ' A missing object yields Nothing, which the Visible getter treats as empty.
                Return Nothing
            Else
                ' The value is passed through unchanged; MaxLength 256 comes from the attribute
                ' only.
                Return lPupilLK.DoctorsSurgery
            End If
        End Get
    End Property


    ''' <summary>Gets the label for this property</summary>
    Public ReadOnly Property PupilID_DoctorsSurgery_Label As String
        Get
            Dim Descr As String = ""
            If Me.UserGetLabelDsc("PupilID_DoctorsSurgery", Descr) = False Then
                ' Fallback caption "Doctors Surgery" under the key "DoctorsSurgery".
                Return XperiosLanguage.GetLanguageString("DoctorsSurgery", "Doctors Surgery")
            End If
            Return Descr
        End Get
    End Property

    ''' <summary>Is the field visible based on customisation</summary>
    Public ReadOnly Property PupilID_DoctorsSurgery_Visible As Boolean
        Get
            ' Customisation is checked first; Hide or Show returns without reading the value.
            Dim Check = Me.UserCodeCheckVisibility("PupilID_DoctorsSurgery")
            Select Case Check
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ScreenMode.Detail
                            ' In Detail mode an empty or missing surgery hides the field.
                            If Me.PupilID_DoctorsSurgery = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    ' Unrecognised visibility results hide the field.
                    Return False
            End Select
        End Get
    End Property
#End Region

#End Region
End Class
