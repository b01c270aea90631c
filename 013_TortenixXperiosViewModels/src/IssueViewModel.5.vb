' Provides read-only display properties for the contact an issue is allocated to, each read
' through AllocatedToContactID_ContactLK. Most fields come as a set: a value property, a Label
' property, a Visible property and, for longitude, latitude and the anonymised date, a Formatted
' property. In design mode, a value property returns a fixed placeholder instead of touching the
' contact. Label, Formatted and Visible each ask a hook first (UserGetLabelDsc,
' UserGetFormattedValue, UserCodeCheckVisibility), keyed by the full property name, and apply a
' built-in default only when the hook does not decide. Several Visible properties read their own
' value property in View mode, so a change to a value getter or its design placeholder also
' changes when the field is shown.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy

Partial Public Class IssueViewModel
    Inherits ListModifyItemBaseViewModel

#Region "Properties"

#Region "Bus Type Specific Properties"

    ''' <summary>
    ''' Every label first asks UserGetLabelDsc for an override keyed by the full property name. The
    ''' language lookup runs only when that call returns False.
    ''' </summary>
    Public ReadOnly Property AllocatedToContactID_BusinessType_Label As String
        Get
            ' The string starts empty and is handed to the override call. When that call returns
            ' True, s is returned just as the call left it, and no language lookup happens.
            Dim s As String = ""

            ' The override key carries the AllocatedToContactID_ prefix, while the language key
            ' below is only BusinessType. This label can therefore be overridden for this property
            ' alone without changing the language key.
            If UserGetLabelDsc("AllocatedToContactID_BusinessType", s) = False Then
                s = XperiosLanguage.GetLanguageString("BusinessType", "Business Type")
            End If

            Return s
        End Get
    End Property

    ''' <summary>
    ''' Visibility is resolved in order. Hide or Show from UserCodeCheckVisibility overrides
    ''' everything else. Notspecified falls back to the default rule: in View mode an empty value
    ''' hides the field, and in any other mode it is shown.
    ''' </summary>
    Public ReadOnly Property AllocatedToContactID_BusinessType_Visible As Boolean
        Get
            ' The hook is asked on every read, before ViewMode or the value is looked at. A Show
            ' result displays the field even when its value is empty, and Hide wins even when the
            ' value is filled.
            Select Case UserCodeCheckVisibility("AllocatedToContactID_BusinessType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' ViewModeEnum.View is the only mode with an emptiness rule. Every other
                    ' ViewMode value drops through the inner Select to Return True.
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            ' Empty means the nullable has no value.
                            If Not AllocatedToContactID_BusinessType.HasValue Then
                                Return False
                            End If
                    End Select

                    ' Example: with Notspecified, View mode and a BusinessType with no value, the
                    ' field returns False above. The same empty value in any other mode reaches
                    ' this line and is shown.
                    Return True
                ' Any result other than the three listed hides the field.
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The attribute ties the property to the Longitude column of tblContact. The property has no
    ''' setter, so the value is only ever read from the loaded contact.
    ''' </summary>
    <VSEditor("tblContact", "Longitude")>
    Public ReadOnly Property AllocatedToContactID_Longitude As Single
        Get
            ' Design mode returns a non-zero placeholder, so the View-mode zero check does not
            ' hide the field when no contact exists.
            If BootStrapper.IsDesignMode Then Return 1

            ' With no contact loaded, ?. yields Nothing, which converts to 0 for a Single. A
            ' missing contact and a stored longitude of 0 therefore return the same value.
            Return AllocatedToContactID_ContactLK?.Longitude
        End Get
    End Property

    ''' <summary>
    ''' A formatted-value override from UserGetFormattedValue wins. Otherwise the raw number is
    ''' used.
    ''' </summary>
    Public ReadOnly Property AllocatedToContactID_Longitude_Formatted As String
        Get
            Dim s As String = ""

            ' The fallback runs only on False. When the hook returns True, its text is used as it
            ' stands, even if that text is empty.
            If UserGetFormattedValue("AllocatedToContactID_Longitude", s) = False Then
                ' Interpolation formats the Single with the current culture, so the decimal
                ' separator follows regional settings. For example, 1.5 shows as "1,5" under a
                ' culture that uses a comma.
                s = $"{AllocatedToContactID_Longitude}"
            End If

            Return s
        End Get
    End Property

    ''' <summary>
    ''' Labels follow the same override-then-language order as the business type label above, with
    ''' Longitude as both the language key and the second argument.
    ''' </summary>
    Public ReadOnly Property AllocatedToContactID_Longitude_Label As String
        Get
            Dim s As String = ""

            If UserGetLabelDsc("AllocatedToContactID_Longitude", s) = False Then
                s = XperiosLanguage.GetLanguageString("Longitude", "Longitude")
            End If

            Return s
        End Get
    End Property

    Public ReadOnly Property AllocatedToContactID_Longitude_Visible As Boolean
        Get
            ' The hook result decides first. The raw longitude is consulted only for Notspecified
            ' in View mode.
            Select Case UserCodeCheckVisibility("AllocatedToContactID_Longitude")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' The test is exact equality on a Single. A longitude of 0.0001 counts as
                        ' filled and shows in View mode, and only exactly 0 hides.
                        Case ViewModeEnum.View
                            ' Zero stands for empty here. In View mode the field hides both when
                            ' no contact is loaded and when the stored longitude is exactly 0.
                            If AllocatedToContactID_Longitude = 0 Then
                                Return False
                            End If
                    End Select

                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Same table as longitude, bound to the Latitude column.
    ''' </summary>
    <VSEditor("tblContact", "Latitude")>
    Public ReadOnly Property AllocatedToContactID_Latitude As Single
        Get
            ' A placeholder of 1 passes the View-mode zero test, so the latitude field stays
            ' visible while designing.
            If BootStrapper.IsDesignMode Then Return 1

            ' As with longitude, a missing contact converts to 0 for a Single.
            Return AllocatedToContactID_ContactLK?.Latitude
        End Get
    End Property

    Public ReadOnly Property AllocatedToContactID_Latitude_Formatted As String
        Get
            Dim s As String = ""

            ' Example: under a culture that uses a comma separator, a latitude of 51.5 becomes
            ' "51,5". Any code that parses this text back must use the same culture.
            If UserGetFormattedValue("AllocatedToContactID_Latitude", s) = False Then
                s = $"{AllocatedToContactID_Latitude}"
            End If

            Return s
        End Get
    End Property

    Public ReadOnly Property AllocatedToContactID_Latitude_Label As String
        Get
            Dim s As String = ""

            If UserGetLabelDsc("AllocatedToContactID_Latitude", s) = False Then
                s = XperiosLanguage.GetLanguageString("Latitude", "Latitude")
            End If

            Return s
        End Get
    End Property

    Public ReadOnly Property AllocatedToContactID_Latitude_Visible As Boolean
        Get
            ' Visibility reads the raw latitude, not the Formatted text. A formatting override
            ' that supplies text does not make a latitude of 0 visible in View mode.
            Select Case UserCodeCheckVisibility("AllocatedToContactID_Latitude")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            ' In View mode, 0 hides the field, whether it comes from a missing
                            ' contact or a stored latitude of 0.
                            If AllocatedToContactID_Latitude = 0 Then
                                Return False
                            End If
                    End Select

                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Bound to the BlockAllCommunication column of tblContact. This flag has no Formatted
    ''' property, unlike the numeric fields above.
    ''' </summary>
    <VSEditor("tblContact", "BlockAllCommunication")>
    Public ReadOnly Property AllocatedToContactID_BlockAllCommunication As Boolean
        Get
            ' The flag's visibility never tests its value, so this design placeholder has no
            ' effect on whether the field shows.
            If BootStrapper.IsDesignMode Then Return False

            ' With no contact loaded, Nothing converts to False for a Boolean, so a missing
            ' contact reads as not blocked. Each archive flag below converts the same way.
            Return AllocatedToContactID_ContactLK?.BlockAllCommunication
        End Get
    End Property

    ''' <summary>
    ''' Key BlockAllCommunication, with the spaced text Block All Communication as the second
    ''' argument to the language lookup.
    ''' </summary>
    Public ReadOnly Property AllocatedToContactID_BlockAllCommunication_Label As String
        Get
            Dim s As String = ""

            If UserGetLabelDsc("AllocatedToContactID_BlockAllCommunication", s) = False Then
                s = XperiosLanguage.GetLanguageString("BlockAllCommunication", "Block All Communication")
            End If

            Return s
        End Get
    End Property

    Public ReadOnly Property AllocatedToContactID_BlockAllCommunication_Visible As Boolean
        Get
            ' The value is never tested here, so this getter does not read the contact. Its result
            ' depends only on the hook answer.
            Select Case UserCodeCheckVisibility("AllocatedToContactID_BlockAllCommunication")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' No mode-specific rule exists, so with Notspecified this flag shows in every
                    ' mode, whether it is True or False.
                    Select Case ViewMode

                    End Select

                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The attribute records a MaxLength of 4000 for the Tags column of tblContact.
    ''' </summary>
    <VSEditor("tblContact", "Tags", MaxLength:=4000)>
    Public ReadOnly Property AllocatedToContactID_Tags As String
        Get
            ' The design placeholder is non-empty, so the View-mode empty check keeps the field
            ' shown.
            If BootStrapper.IsDesignMode Then Return "(Tags Value)"

            ' For a String member, ?. yields Nothing when no contact is loaded. Code that reads
            ' Tags directly must allow for Nothing as well as an empty string.
            Return AllocatedToContactID_ContactLK?.Tags
        End Get
    End Property

    Public ReadOnly Property AllocatedToContactID_Tags_Label As String
        Get
            Dim s As String = ""

            ' The override key is the prefixed name AllocatedToContactID_Tags, so a custom label
            ' here does not affect other uses of the Tags language key.
            If UserGetLabelDsc("AllocatedToContactID_Tags", s) = False Then
                s = XperiosLanguage.GetLanguageString("Tags", "Tags")
            End If

            Return s
        End Get
    End Property

    Public ReadOnly Property AllocatedToContactID_Tags_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AllocatedToContactID_Tags")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' Example: Tags holding a single space is not equal to "" and so shows in
                        ' View mode. Only Nothing or a zero-length string hides.
                        Case ViewModeEnum.View
                            ' Comparing a String to "" with = in Visual Basic is also True when
                            ' the string is Nothing, so in View mode the field hides both when the
                            ' contact has no tags and when no contact is loaded.
                            If Me.AllocatedToContactID_Tags = "" Then
                                Return False
                            End If
                    End Select

                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The Archive label uses the language key Archive with the same override-first order.
    ''' </summary>
    Public ReadOnly Property AllocatedToContactID_Archive_Label As String
        Get
            Dim s As String = ""

            If UserGetLabelDsc("AllocatedToContactID_Archive", s) = False Then
                s = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If

            Return s
        End Get
    End Property

    Public ReadOnly Property AllocatedToContactID_Archive_Visible As Boolean
        Get
            ' The result depends only on the hook. With Show or Notspecified, the Archive field
            ' appears in every mode.
            Select Case UserCodeCheckVisibility("AllocatedToContactID_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Archive has no mode rule either, so with Notspecified it is shown in every
                    ' mode.
                    Select Case ViewMode

                    End Select

                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The AnonymisedDate column of tblContact, exposed as a nullable Date so that the absence of a
    ''' date can be told apart from any real date.
    ''' </summary>
    <VSEditor("tblContact", "AnonymisedDate")>
    Public ReadOnly Property AllocatedToContactID_AnonymisedDate As Date?
        Get
            ' The design placeholder is a string that Visual Basic converts to Date when it is
            ' returned.
            If BootStrapper.IsDesignMode Then Return ("01-Jan-2000")

            ' This is Nothing when no contact is loaded. The Formatted property then stays "" and
            ' the field hides in View mode.
            Return AllocatedToContactID_ContactLK?.AnonymisedDate
        End Get
    End Property

    Public ReadOnly Property AllocatedToContactID_AnonymisedDate_Formatted As String
        Get
            ' This stays "" when there is no override and no date, so nothing is formatted from a
            ' Nothing.
            Dim s As String = ""

            ' An override from the hook replaces the built-in date text even when a date exists.
            ' The HasValue guard below matters only when no override is given.
            If UserGetFormattedValue("AllocatedToContactID_AnonymisedDate", s) = False Then
                ' The format gives a two-digit day, the abbreviated month name and a two-digit
                ' year. The month name comes from CurrentUICulture, not from CurrentCulture.
                If AllocatedToContactID_AnonymisedDate.HasValue Then s = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", AllocatedToContactID_AnonymisedDate)
            End If

            Return s
        End Get
    End Property

    Public ReadOnly Property AllocatedToContactID_AnonymisedDate_Label As String
        Get
            Dim s As String = ""

            ' Key AnonymisedDate, with the spaced form as the second argument.
            If UserGetLabelDsc("AllocatedToContactID_AnonymisedDate", s) = False Then
                s = XperiosLanguage.GetLanguageString("AnonymisedDate", "Anonymised Date")
            End If

            Return s
        End Get
    End Property

    Public ReadOnly Property AllocatedToContactID_AnonymisedDate_Visible As Boolean
        Get
            ' This check uses the raw date, not the Formatted text, so a formatting override can
            ' neither hide nor reveal the field in View mode.
            Select Case UserCodeCheckVisibility("AllocatedToContactID_AnonymisedDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            ' A date that is present always shows, whatever its value; only a
                            ' missing date hides.
                            If Not AllocatedToContactID_AnonymisedDate.HasValue Then
                                Return False
                            End If
                    End Select

                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Unlike the tblContact fields above, this attribute gives an empty first argument and only
    ''' the column name UserArchive.
    ''' </summary>
    <VSEditor("", "UserArchive")>
    Public ReadOnly Property AllocatedToContactID_UserArchive As Boolean
        Get
            ' Boolean flags all use False as their design placeholder. Since their visibility
            ' ignores the value, the choice of placeholder does not change the layout.
            If BootStrapper.IsDesignMode Then Return False

            ' The flag is read from the loaded contact on each access. This getter keeps no copy
            ' of its own.
            Return AllocatedToContactID_ContactLK?.UserArchive
        End Get
    End Property

    Public ReadOnly Property AllocatedToContactID_UserArchive_Label As String
        Get
            Dim s As String = ""

            ' Key UserArchive, with the text User Archive as the second argument.
            If UserGetLabelDsc("AllocatedToContactID_UserArchive", s) = False Then
                s = XperiosLanguage.GetLanguageString("UserArchive", "User Archive")
            End If

            Return s
        End Get
    End Property

    Public ReadOnly Property AllocatedToContactID_UserArchive_Visible As Boolean
        Get
            ' Example: a contact whose UserArchive is False still gets a visible field in View
            ' mode when the hook answers Notspecified, because no value test exists for this flag.
            Select Case UserCodeCheckVisibility("AllocatedToContactID_UserArchive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode

                    End Select

                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Same empty first argument as UserArchive, for the DebtorArchive column.
    ''' </summary>
    <VSEditor("", "DebtorArchive")>
    Public ReadOnly Property AllocatedToContactID_DebtorArchive As Boolean
        Get
            If BootStrapper.IsDesignMode Then Return False

            ' Read fresh from the contact on every access, like the other archive flags.
            Return AllocatedToContactID_ContactLK?.DebtorArchive
        End Get
    End Property

    Public ReadOnly Property AllocatedToContactID_DebtorArchive_Label As String
        Get
            Dim s As String = ""

            ' The override key AllocatedToContactID_DebtorArchive lets this label differ from any
            ' other label that shares the DebtorArchive language key.
            If UserGetLabelDsc("AllocatedToContactID_DebtorArchive", s) = False Then
                s = XperiosLanguage.GetLanguageString("DebtorArchive", "Debtor Archive")
            End If

            Return s
        End Get
    End Property

    Public ReadOnly Property AllocatedToContactID_DebtorArchive_Visible As Boolean
        Get
            ' Only the hook can hide this flag. Any answer outside Hide, Show and Notspecified
            ' also hides it through Case Else.
            Select Case UserCodeCheckVisibility("AllocatedToContactID_DebtorArchive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode

                    End Select

                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Empty first argument again, for the SchoolArchive column.
    ''' </summary>
    <VSEditor("", "SchoolArchive")>
    Public ReadOnly Property AllocatedToContactID_SchoolArchive As Boolean
        Get
            If BootStrapper.IsDesignMode Then Return False

            ' Read fresh from the contact on every access.
            Return AllocatedToContactID_ContactLK?.SchoolArchive
        End Get
    End Property

    Public ReadOnly Property AllocatedToContactID_SchoolArchive_Label As String
        Get
            Dim s As String = ""

            ' Key SchoolArchive, with the second argument School Archive.
            If UserGetLabelDsc("AllocatedToContactID_SchoolArchive", s) = False Then
                s = XperiosLanguage.GetLanguageString("SchoolArchive", "School Archive")
            End If

            Return s
        End Get
    End Property

    Public ReadOnly Property AllocatedToContactID_SchoolArchive_Visible As Boolean
        Get
            ' Only the hook decides here. With Notspecified, the flag shows in every mode whatever
            ' its value.
            Select Case UserCodeCheckVisibility("AllocatedToContactID_SchoolArchive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode

                    End Select

                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Empty first argument, for the CentreArchive column.
    ''' </summary>
    <VSEditor("", "CentreArchive")>
    Public ReadOnly Property AllocatedToContactID_CentreArchive As Boolean
        Get
            If BootStrapper.IsDesignMode Then Return False

            Return AllocatedToContactID_ContactLK?.CentreArchive
        End Get
    End Property

    Public ReadOnly Property AllocatedToContactID_CentreArchive_Label As String
        Get
            Dim s As String = ""

            ' Key CentreArchive, with the text Centre Archive as the second argument.
            If UserGetLabelDsc("AllocatedToContactID_CentreArchive", s) = False Then
                s = XperiosLanguage.GetLanguageString("CentreArchive", "Centre Archive")
            End If

            Return s
        End Get
    End Property

    Public ReadOnly Property AllocatedToContactID_CentreArchive_Visible As Boolean
        Get
            ' Same hook-only rule as the other archive flags: a CentreArchive of False is still
            ' shown in View mode unless the hook returns Hide.
            Select Case UserCodeCheckVisibility("AllocatedToContactID_CentreArchive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode

                    End Select

                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Empty first argument, for the TeacherArchive column.
    ''' </summary>
    <VSEditor("", "TeacherArchive")>
    Public ReadOnly Property AllocatedToContactID_TeacherArchive As Boolean
        Get
            If BootStrapper.IsDesignMode Then Return False

            Return AllocatedToContactID_ContactLK?.TeacherArchive
        End Get
    End Property

    Public ReadOnly Property AllocatedToContactID_TeacherArchive_Label As String
        Get
            Dim s As String = ""

            ' Key TeacherArchive, with the text Teacher Archive as the second argument.
            If UserGetLabelDsc("AllocatedToContactID_TeacherArchive", s) = False Then
                s = XperiosLanguage.GetLanguageString("TeacherArchive", "Teacher Archive")
            End If

            Return s
        End Get
    End Property

    Public ReadOnly Property AllocatedToContactID_TeacherArchive_Visible As Boolean
        Get
            ' Only the hook can hide this flag. ViewMode has no effect on it.
            Select Case UserCodeCheckVisibility("AllocatedToContactID_TeacherArchive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode

                    End Select

                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Empty first argument, for the BookerArchive column.
    ''' </summary>
    <VSEditor("", "BookerArchive")>
    Public ReadOnly Property AllocatedToContactID_BookerArchive As Boolean
        Get
            If BootStrapper.IsDesignMode Then Return False

            Return AllocatedToContactID_ContactLK?.BookerArchive
        End Get
    End Property

    Public ReadOnly Property AllocatedToContactID_BookerArchive_Label As String
        Get
            Dim s As String = ""

            ' Key BookerArchive, with the text Booker Archive as the second argument.
            If UserGetLabelDsc("AllocatedToContactID_BookerArchive", s) = False Then
                s = XperiosLanguage.GetLanguageString("BookerArchive", "Booker Archive")
            End If

            Return s
        End Get
    End Property

    Public ReadOnly Property AllocatedToContactID_BookerArchive_Visible As Boolean
        Get
            ' Hook-only visibility: Show or Notspecified displays the flag in every mode.
            Select Case UserCodeCheckVisibility("AllocatedToContactID_BookerArchive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode

                    End Select

                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Empty first argument, for the PupilArchive column.
    ''' </summary>
    <VSEditor("", "PupilArchive")>
    Public ReadOnly Property AllocatedToContactID_PupilArchive As Boolean
        Get
            If BootStrapper.IsDesignMode Then Return False

            Return AllocatedToContactID_ContactLK?.PupilArchive
        End Get
    End Property

    Public ReadOnly Property AllocatedToContactID_PupilArchive_Label As String
        Get
            Dim s As String = ""

            ' Key PupilArchive, with the text Pupil Archive as the second argument.
            If UserGetLabelDsc("AllocatedToContactID_PupilArchive", s) = False Then
                s = XperiosLanguage.GetLanguageString("PupilArchive", "Pupil Archive")
            End If

            Return s
        End Get
    End Property

    Public ReadOnly Property AllocatedToContactID_PupilArchive_Visible As Boolean
        Get
            ' Hook-only visibility, like the other archive flags. The value is never read here.
            Select Case UserCodeCheckVisibility("AllocatedToContactID_PupilArchive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode

                    End Select

                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Empty first argument, for the RepairerArchive column.
    ''' </summary>
    <VSEditor("", "RepairerArchive")>
    Public ReadOnly Property AllocatedToContactID_RepairerArchive As Boolean
        Get
            If BootStrapper.IsDesignMode Then Return False

            Return AllocatedToContactID_ContactLK?.RepairerArchive
        End Get
    End Property

    Public ReadOnly Property AllocatedToContactID_RepairerArchive_Label As String
        Get
            Dim s As String = ""

            ' Key RepairerArchive, with the text Repairer Archive as the second argument.
            If UserGetLabelDsc("AllocatedToContactID_RepairerArchive", s) = False Then
                s = XperiosLanguage.GetLanguageString("RepairerArchive", "Repairer Archive")
            End If

            Return s
        End Get
    End Property

    Public ReadOnly Property AllocatedToContactID_RepairerArchive_Visible As Boolean
        Get
            ' Hook-only visibility: a True or False flag is shown alike when the hook answers
            ' Notspecified.
            Select Case UserCodeCheckVisibility("AllocatedToContactID_RepairerArchive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode

                    End Select

                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Empty first argument, for the CustomerArchive column.
    ''' </summary>
    <VSEditor("", "CustomerArchive")>
    Public ReadOnly Property AllocatedToContactID_CustomerArchive As Boolean
        Get
            If BootStrapper.IsDesignMode Then Return False

            Return AllocatedToContactID_ContactLK?.CustomerArchive
        End Get
    End Property

    Public ReadOnly Property AllocatedToContactID_CustomerArchive_Label As String
        Get
            Dim s As String = ""

            ' Key CustomerArchive, with the text Customer Archive as the second argument.
            If UserGetLabelDsc("AllocatedToContactID_CustomerArchive", s) = False Then
                s = XperiosLanguage.GetLanguageString("CustomerArchive", "Customer Archive")
            End If

            Return s
        End Get
    End Property

    Public ReadOnly Property AllocatedToContactID_CustomerArchive_Visible As Boolean
        Get
            ' Hook-only visibility, matching every archive flag in this set.
            Select Case UserCodeCheckVisibility("AllocatedToContactID_CustomerArchive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode

                    End Select

                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The attribute records a MaxLength of 30 for AccountNo and gives an empty first argument.
    ''' </summary>
    <VSEditor("", "AccountNo", MaxLength:=30)>
    Public ReadOnly Property AllocatedToContactID_AccountNo As String
        Get
            ' The placeholder is non-empty, so the View-mode empty check below keeps the field
            ' visible while designing.
            If BootStrapper.IsDesignMode Then Return "(AccountNo Value)"

            ' For a String member, this is Nothing when no contact is loaded.
            Return AllocatedToContactID_ContactLK?.AccountNo
        End Get
    End Property

    Public ReadOnly Property AllocatedToContactID_AccountNo_Label As String
        Get
            Dim s As String = ""

            ' Key AccountNo, with the spaced text Account No as the second argument.
            If UserGetLabelDsc("AllocatedToContactID_AccountNo", s) = False Then
                s = XperiosLanguage.GetLanguageString("AccountNo", "Account No")
            End If

            Return s
        End Get
    End Property

    Public ReadOnly Property AllocatedToContactID_AccountNo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AllocatedToContactID_AccountNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            ' As with Tags, Nothing and "" both count as empty here, so a missing
                            ' contact and a blank account number hide the field alike in View
                            ' mode.
                            If Me.AllocatedToContactID_AccountNo = "" Then
                                Return False
                            End If
                    End Select

                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' No MaxLength is given, since the column is numeric.
    ''' </summary>
    <VSEditor("", "CustomerNo")>
    Public ReadOnly Property AllocatedToContactID_CustomerNo As Integer
        Get
            ' A placeholder of 1 passes the View-mode zero test, so the field stays visible while
            ' designing.
            If BootStrapper.IsDesignMode Then Return 1

            ' A missing contact converts to 0 for an Integer, so 0 means either no contact or a
            ' stored customer number of 0.
            Return AllocatedToContactID_ContactLK?.CustomerNo
        End Get
    End Property

    Public ReadOnly Property AllocatedToContactID_CustomerNo_Label As String
        Get
            Dim s As String = ""

            ' Key CustomerNo, with the text Customer No as the second argument.
            If UserGetLabelDsc("AllocatedToContactID_CustomerNo", s) = False Then
                s = XperiosLanguage.GetLanguageString("CustomerNo", "Customer No")
            End If

            Return s
        End Get
    End Property

    Public ReadOnly Property AllocatedToContactID_CustomerNo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AllocatedToContactID_CustomerNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' Example: a customer number of 1 shows in View mode and 0 hides. A
                        ' negative number is not 0 and is shown.
                        Case ViewModeEnum.View
                            ' In View mode, 0 hides the field for both of those cases.
                            If AllocatedToContactID_CustomerNo = 0 Then
                                Return False
                            End If
                    End Select

                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The attribute names tblSchool, yet the value is still read from the allocated contact, like
    ''' every other property here.
    ''' </summary>
    <VSEditor("tblSchool", "SchoolArea")>
    Public ReadOnly Property AllocatedToContactID_SchoolArea As Guid?
        Get
            ' The design placeholder has a value, so HasValue is True and the area field stays
            ' visible in design mode.
            If BootStrapper.IsDesignMode Then Return (Guid.Parse("00000000-0000-0000-0000-000000000000"))

            ' This is Nothing when no contact is loaded, and the View-mode HasValue check then
            ' hides the field.
            Return AllocatedToContactID_ContactLK?.SchoolArea
        End Get
    End Property

    ''' <summary>
    ''' Key SchoolArea, with the text School Area as the second argument.
    ''' </summary>
    Public ReadOnly Property AllocatedToContactID_SchoolArea_Label As String
        Get
            Dim s As String = ""

            If UserGetLabelDsc("AllocatedToContactID_SchoolArea", s) = False Then
                s = XperiosLanguage.GetLanguageString("SchoolArea", "School Area")
            End If

            Return s
        End Get
    End Property

    Public ReadOnly Property AllocatedToContactID_SchoolArea_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AllocatedToContactID_SchoolArea")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            ' Only a missing value hides the field. Any Guid that is present
                            ' counts as filled.
                            If Not AllocatedToContactID_SchoolArea.HasValue Then
                                Return False
                            End If
                    End Select

                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Same pattern as SchoolArea: the attribute names tblSchool and the value comes from the
    ''' contact lookup.
    ''' </summary>
    <VSEditor("tblSchool", "CentreArea")>
    Public ReadOnly Property AllocatedToContactID_CentreArea As Guid?
        Get
            ' A placeholder with a value keeps HasValue True, so the field shows while designing.
            If BootStrapper.IsDesignMode Then Return (Guid.Parse("00000000-0000-0000-0000-000000000000"))

            ' Nothing when no contact is loaded, so the View-mode check below hides the field.
            Return AllocatedToContactID_ContactLK?.CentreArea
        End Get
    End Property

    Public ReadOnly Property AllocatedToContactID_CentreArea_Label As String
        Get
            Dim s As String = ""

            ' Key CentreArea, with the text Centre Area as the second argument.
            If UserGetLabelDsc("AllocatedToContactID_CentreArea", s) = False Then
                s = XperiosLanguage.GetLanguageString("CentreArea", "Centre Area")
            End If

            Return s
        End Get
    End Property

    Public ReadOnly Property AllocatedToContactID_CentreArea_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AllocatedToContactID_CentreArea")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' Only a missing Guid hides the field in View mode. Any Guid that is
                        ' present counts as filled.
                        Case ViewModeEnum.View
                            If Not AllocatedToContactID_CentreArea.HasValue Then
                                Return False
                            End If
                    End Select

                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The TeacherArea column, with tblSchool named in the attribute like the other area fields.
    ''' </summary>
    <VSEditor("tblSchool", "TeacherArea")>
    Public ReadOnly Property AllocatedToContactID_TeacherArea As Guid?
        Get
            ' A placeholder with a value keeps HasValue True, so the field shows in design mode.
            If BootStrapper.IsDesignMode Then Return (Guid.Parse("00000000-0000-0000-0000-000000000000"))

            ' Nothing when no contact is loaded.
            Return AllocatedToContactID_ContactLK?.TeacherArea
        End Get
    End Property

    Public ReadOnly Property AllocatedToContactID_TeacherArea_Label As String
        Get
            Dim s As String = ""

            ' Key TeacherArea, with the text Teacher Area as the second argument.
            If UserGetLabelDsc("AllocatedToContactID_TeacherArea", s) = False Then
                s = XperiosLanguage.GetLanguageString("TeacherArea", "Teacher Area")
            End If

            Return s
        End Get
    End Property

    Public ReadOnly Property AllocatedToContactID_TeacherArea_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AllocatedToContactID_TeacherArea")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' As with the other area fields, only a missing value hides the field, and
                        ' only in View mode.
                        Case ViewModeEnum.View
                            If Not AllocatedToContactID_TeacherArea.HasValue Then
                                Return False
                            End If
                    End Select

                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The attribute records a MaxLength of 100 for SchoolName and gives an empty first argument.
    ''' </summary>
    <VSEditor("", "SchoolName", MaxLength:=100)>
    Public ReadOnly Property AllocatedToContactID_SchoolName As String
        Get
            ' The placeholder is a non-empty string, so any emptiness test on this field sees it
            ' as filled while designing.
            If BootStrapper.IsDesignMode Then Return "(SchoolName Value)"

            ' For a String member, this is Nothing when no contact is loaded, not an empty string.
            Return AllocatedToContactID_ContactLK?.SchoolName
        End Get
    End Property

    Public ReadOnly Property AllocatedToContactID_SchoolName_Label As String
        Get
            Dim s As String = ""

            ' Key SchoolName, with the spaced text School Name as the second argument, following
            ' the same override-first order as every label here.
            If UserGetLabelDsc("AllocatedToContactID_SchoolName", s) = False Then
                s = XperiosLanguage.GetLanguageString("SchoolName", "School Name")
            End If

            Return s
        End Get
    End Property

#End Region

#End Region

End Class
