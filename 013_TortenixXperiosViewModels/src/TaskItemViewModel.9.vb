' Exposes read-only fields of the contact held in CompletedByContactID_ContactLK, and gives each
' field a label property, a visibility property and, for some fields, a display-text property.
' Every value getter checks Bootstrapper.IsDesignMode first and returns a fixed sample value;
' otherwise it reads the matching member of the lookup object on each access, with nothing cached.
' Label getters ask UserGetLabelDsc first and fall back to XperiosLanguage. Formatted getters ask
' UserGetFormattedValue first and fall back to String.Format. Visibility getters ask
' UserCodeCheckVisibility, and only when it answers Notspecified do they look at ViewMode and, for
' some fields, at whether the value getter returns something.
Imports System.Threading
Imports Tortenix.Xperios.Core

Partial Public Class TaskItemViewModel


    ''' <summary>
    ''' Visibility is decided in stages. An explicit Hide or Show from user code wins. On
    ''' Notspecified, data-entry mode shows the field only when
    ''' CompletedByContactID_ZendevioContactID has a value, and every other view mode shows it.
    ''' </summary>
    Public ReadOnly Property CompletedByContactID_ZendevioContactID_Visible As Boolean
        Get
            ' UserCodeCheckVisibility receives the full prefixed property name, not the bare
            ' column name, so a user-code override must be keyed by
            ' "CompletedByContactID_ZendevioContactID".
            Select Case Me.UserCodeCheckVisibility("CompletedByContactID_ZendevioContactID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' ViewMode is read only inside the Notspecified branch, so an explicit Show or
                    ' Hide applies in data entry exactly as in any other mode.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.DataEntry Then
                        Return Me.CompletedByContactID_ZendevioContactID.HasValue
                    End If
                    Return True

                ' Case Else catches any CheckVisibilityEnum value other than the three listed and
                ' hides the field.
                Case Else
                    Return False
            End Select
        End Get
    End Property



    <VSEditor("tblContact", "BusinessType")>
    Public ReadOnly Property CompletedByContactID_BusinessType As Guid?
        Get
            ' When Bootstrapper.IsDesignMode is True, the lookup object is not touched at all and
            ' a fixed Guid is returned instead.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' The null-conditional ?. yields Nothing when CompletedByContactID_ContactLK is
            ' Nothing, so this Guid? result is then empty and no exception is raised.
            Return Me.CompletedByContactID_ContactLK?.BusinessType
        End Get
    End Property

    Public ReadOnly Property CompletedByContactID_BusinessType_Label As String
        Get
            Dim value As String = ""
            ' If UserGetLabelDsc returns True, whatever it left in value is returned as is and the
            ' language lookup is skipped. Otherwise XperiosLanguage is queried with the bare
            ' column key "BusinessType", not the prefixed property name, and "Business Type"
            ' serves as the default text.
            If Not UserGetLabelDsc("CompletedByContactID_BusinessType", value) Then value = XperiosLanguage.GetLanguageString("BusinessType", "Business Type")
            Return value
        End Get
    End Property

    ''' <summary>
    ''' Data-entry visibility follows HasValue of CompletedByContactID_BusinessType.
    ''' </summary>
    Public ReadOnly Property CompletedByContactID_BusinessType_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("CompletedByContactID_BusinessType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.DataEntry Then
                        ' In design mode the value getter returns a fixed Guid, so HasValue is
                        ' True and the field stays visible even in data entry. At runtime, a
                        ' missing lookup object gives Nothing and hides it.
                        Return Me.CompletedByContactID_BusinessType.HasValue
                    End If
                    Return True

                Case Else
                    Return False
            End Select
        End Get
    End Property



    <VSEditor("tblContact", "Longitude")>
    Public ReadOnly Property CompletedByContactID_Longitude As Single
        Get
            ' Design mode returns 1, a non-zero number, which also keeps the visibility check
            ' below showing the field.
            If Bootstrapper.IsDesignMode Then Return 1
            ' Longitude is read again from the lookup object on every call to this getter.
            Return Me.CompletedByContactID_ContactLK?.Longitude
        End Get
    End Property

    Public ReadOnly Property CompletedByContactID_Longitude_Formatted As String
        Get
            Dim value = ""
            ' The fallback calls String.Format without a format provider, so the thread's
            ' CurrentCulture picks the decimal separator. For example, 12.5 renders as "12,5"
            ' under a culture that uses a comma.
            If Not UserGetFormattedValue("CompletedByContactID_Longitude", value) Then value = String.Format("{0}", Me.CompletedByContactID_Longitude)
            Return value
        End Get
    End Property

    ''' <summary>
    ''' The label falls back to the language key "Longitude" with "Longitude" as the default text.
    ''' </summary>
    Public ReadOnly Property CompletedByContactID_Longitude_Label As String
        Get
            Dim value As String = ""
            If Not UserGetLabelDsc("CompletedByContactID_Longitude", value) Then value = XperiosLanguage.GetLanguageString("Longitude", "Longitude")
            Return value
        End Get
    End Property

    ''' <summary>
    ''' Visibility is the same three-stage decision as the other fields, with a numeric emptiness
    ''' test in data entry.
    ''' </summary>
    Public ReadOnly Property CompletedByContactID_Longitude_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("CompletedByContactID_Longitude")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.DataEntry Then
                        ' For a Single, comparing with Nothing means comparing with 0. In data
                        ' entry, a longitude of exactly 0 therefore counts as empty and hides the
                        ' field, while 0.5 or -0.5 shows it.
                        Return Not (Me.CompletedByContactID_Longitude = Nothing)
                    End If
                    Return True

                Case Else
                    Return False
            End Select
        End Get
    End Property


    <VSEditor("tblContact", "Latitude")>
    Public ReadOnly Property CompletedByContactID_Latitude As Single
        Get
            ' Latitude mirrors Longitude: design mode returns 1, so it is visible in data entry
            ' while designing.
            If Bootstrapper.IsDesignMode Then Return 1
            Return Me.CompletedByContactID_ContactLK?.Latitude
        End Get
    End Property

    Public ReadOnly Property CompletedByContactID_Latitude_Formatted As String
        Get
            Dim value = ""
            ' This also formats with CurrentCulture. The anonymised-date property below passes
            ' CurrentUICulture explicitly instead, so the two can differ when the two cultures are
            ' set differently.
            If Not UserGetFormattedValue("CompletedByContactID_Latitude", value) Then value = String.Format("{0}", Me.CompletedByContactID_Latitude)
            Return value
        End Get
    End Property

    Public ReadOnly Property CompletedByContactID_Latitude_Label As String
        Get
            Dim value As String = ""
            ' The language key is "Latitude", matching the bare column name passed to the VSEditor
            ' attribute.
            If Not UserGetLabelDsc("CompletedByContactID_Latitude", value) Then value = XperiosLanguage.GetLanguageString("Latitude", "Latitude")
            Return value
        End Get
    End Property

    Public ReadOnly Property CompletedByContactID_Latitude_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("CompletedByContactID_Latitude")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.DataEntry Then
                        ' The same zero test applies: a latitude of 0 is treated as no value in
                        ' data entry.
                        Return Not (Me.CompletedByContactID_Latitude = Nothing)
                    End If
                    Return True

                Case Else
                    Return False
            End Select
        End Get
    End Property


    <VSEditor("tblContact", "BlockAllCommunication")>
    Public ReadOnly Property CompletedByContactID_BlockAllCommunication As Boolean
        Get
            ' The design-mode sample for this flag is False.
            If Bootstrapper.IsDesignMode Then Return False
            Return Me.CompletedByContactID_ContactLK?.BlockAllCommunication
        End Get
    End Property

    Public ReadOnly Property CompletedByContactID_BlockAllCommunication_Label As String
        Get
            Dim value As String = ""
            ' The override key passed to UserGetLabelDsc is prefixed, while the language key is
            ' not; a label change in the language store therefore affects every use of
            ' "BlockAllCommunication", not just this one.
            If Not UserGetLabelDsc("CompletedByContactID_BlockAllCommunication", value) Then value = XperiosLanguage.GetLanguageString("BlockAllCommunication", "Block All Communication")
            Return value
        End Get
    End Property

    ''' <summary>
    ''' Unlike the nullable and numeric fields, this flag has no data-entry test.
    ''' </summary>
    Public ReadOnly Property CompletedByContactID_BlockAllCommunication_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("CompletedByContactID_BlockAllCommunication")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' With Notspecified, the flag shows in every view mode, including data entry,
                    ' whether it is True or False.
                    Return True

                Case Else
                    Return False
            End Select
        End Get
    End Property


    <VSEditor("tblContact", "Tags", MaxLength:=4000)>
    Public ReadOnly Property CompletedByContactID_Tags As String
        Get
            ' Design mode returns a readable placeholder string, so the text is non-empty and the
            ' field is visible in data entry.
            If Bootstrapper.IsDesignMode Then Return "(Tags Value)"
            ' This returns Nothing when the lookup object is Nothing, because ?. on a String
            ' member propagates Nothing.
            Return Me.CompletedByContactID_ContactLK?.Tags
        End Get
    End Property

    Public ReadOnly Property CompletedByContactID_Tags_Label As String
        Get
            Dim value As String = ""
            ' The label uses the language key "Tags" with the default text "Tags".
            If Not UserGetLabelDsc("CompletedByContactID_Tags", value) Then value = XperiosLanguage.GetLanguageString("Tags", "Tags")
            Return value
        End Get
    End Property

    Public ReadOnly Property CompletedByContactID_Tags_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("CompletedByContactID_Tags")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.DataEntry Then
                        ' VB's string equality treats Nothing as equal to a zero-length string.
                        ' Tags is therefore hidden in data entry both when the lookup yields
                        ' Nothing and when the stored text is empty.
                        Return Not (Me.CompletedByContactID_Tags = "")
                    End If
                    Return True

                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The Archive label is resolved through the same chain: override first, then the language key
    ''' "Archive".
    ''' </summary>
    Public ReadOnly Property CompletedByContactID_Archive_Label As String
        Get
            Dim value As String = ""
            If Not UserGetLabelDsc("CompletedByContactID_Archive", value) Then value = XperiosLanguage.GetLanguageString("Archive", "Archive")
            Return value
        End Get
    End Property

    ''' <summary>
    ''' Archive visibility depends only on user code.
    ''' </summary>
    Public ReadOnly Property CompletedByContactID_Archive_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("CompletedByContactID_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Notspecified shows the field in every view mode, because no value is
                    ' consulted here.
                    Return True

                Case Else
                    Return False
            End Select
        End Get
    End Property


    <VSEditor("tblContact", "AnonymisedDate")>
    Public ReadOnly Property CompletedByContactID_AnonymisedDate As Date?
        Get
            ' Design mode returns a fixed sample date, so HasValue is True and the formatted text
            ' is non-empty while designing.
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            ' The result is Nothing when the lookup object is Nothing, so the formatted and
            ' visibility properties see no value.
            Return Me.CompletedByContactID_ContactLK?.AnonymisedDate
        End Get
    End Property

    Public ReadOnly Property CompletedByContactID_AnonymisedDate_Formatted As String
        Get
            Dim value = ""
            ' The HasValue test runs only when user code declines to format. In that case a
            ' missing date leaves value untouched, and nothing is formatted.
            If Not UserGetFormattedValue("CompletedByContactID_AnonymisedDate", value) Then
                If Me.CompletedByContactID_AnonymisedDate.HasValue Then
                    ' The pattern gives a two-digit day, the abbreviated month name and a
                    ' two-digit year; day 7 becomes "07". The month abbreviation comes from
                    ' CurrentUICulture, so the interface language decides the month text, not the
                    ' regional settings.
                    value = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.CompletedByContactID_AnonymisedDate)
                End If
            End If
            Return value
        End Get
    End Property

    Public ReadOnly Property CompletedByContactID_AnonymisedDate_Label As String
        Get
            Dim value As String = ""
            ' The label falls back to the language key "AnonymisedDate" and the default text
            ' "Anonymised Date".
            If Not UserGetLabelDsc("CompletedByContactID_AnonymisedDate", value) Then value = XperiosLanguage.GetLanguageString("AnonymisedDate", "Anonymised Date")
            Return value
        End Get
    End Property

    ''' <summary>
    ''' Visibility is the three-stage decision, using HasValue as the data-entry test.
    ''' </summary>
    Public ReadOnly Property CompletedByContactID_AnonymisedDate_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("CompletedByContactID_AnonymisedDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.DataEntry Then
                        ' In data entry, a contact with no anonymised date hides this field.
                        Return Me.CompletedByContactID_AnonymisedDate.HasValue
                    End If
                    Return True

                Case Else
                    Return False
            End Select
        End Get
    End Property


    <VSEditor("", "UserArchive")>
    Public ReadOnly Property CompletedByContactID_UserArchive As Boolean
        Get
            ' The VSEditor attribute for this flag carries an empty table name, unlike the contact
            ' fields above. The getter still reads from the same lookup object.
            If Bootstrapper.IsDesignMode Then Return False
            Return Me.CompletedByContactID_ContactLK?.UserArchive
        End Get
    End Property

    Public ReadOnly Property CompletedByContactID_UserArchive_Label As String
        Get
            Dim value As String = ""
            ' The label falls back to the key "UserArchive" with "User Archive" as the default
            ' text.
            If Not UserGetLabelDsc("CompletedByContactID_UserArchive", value) Then value = XperiosLanguage.GetLanguageString("UserArchive", "User Archive")
            Return value
        End Get
    End Property

    ''' <summary>
    ''' Like the other Boolean flags, this has no data-entry test.
    ''' </summary>
    Public ReadOnly Property CompletedByContactID_UserArchive_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("CompletedByContactID_UserArchive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Notspecified shows the flag in every view mode.
                    Return True

                Case Else
                    Return False
            End Select
        End Get
    End Property


    <VSEditor("", "DebtorArchive")>
    Public ReadOnly Property CompletedByContactID_DebtorArchive As Boolean
        Get
            ' DebtorArchive follows the same Boolean shape as UserArchive: False in design mode,
            ' otherwise the lookup's flag.
            If Bootstrapper.IsDesignMode Then Return False
            Return Me.CompletedByContactID_ContactLK?.DebtorArchive
        End Get
    End Property

    Public ReadOnly Property CompletedByContactID_DebtorArchive_Label As String
        Get
            Dim value As String = ""
            If Not UserGetLabelDsc("CompletedByContactID_DebtorArchive", value) Then value = XperiosLanguage.GetLanguageString("DebtorArchive", "Debtor Archive")
            Return value
        End Get
    End Property

    ''' <summary>
    ''' Only an explicit Hide from user code, or an unlisted enum value, hides this flag.
    ''' </summary>
    Public ReadOnly Property CompletedByContactID_DebtorArchive_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("CompletedByContactID_DebtorArchive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True

                Case Else
                    Return False
            End Select
        End Get
    End Property


    <VSEditor("", "SchoolArchive")>
    Public ReadOnly Property CompletedByContactID_SchoolArchive As Boolean
        Get
            ' SchoolArchive: False in design mode, otherwise the lookup member of the same name.
            If Bootstrapper.IsDesignMode Then Return False
            Return Me.CompletedByContactID_ContactLK?.SchoolArchive
        End Get
    End Property

    Public ReadOnly Property CompletedByContactID_SchoolArchive_Label As String
        Get
            Dim value As String = ""
            If Not UserGetLabelDsc("CompletedByContactID_SchoolArchive", value) Then value = XperiosLanguage.GetLanguageString("SchoolArchive", "School Archive")
            Return value
        End Get
    End Property

    ''' <summary>
    ''' Visibility ignores ViewMode for this flag.
    ''' </summary>
    Public ReadOnly Property CompletedByContactID_SchoolArchive_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("CompletedByContactID_SchoolArchive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True

                Case Else
                    Return False
            End Select
        End Get
    End Property


    <VSEditor("", "CentreArchive")>
    Public ReadOnly Property CompletedByContactID_CentreArchive As Boolean
        Get
            ' CentreArchive is read straight from the lookup object outside design mode.
            If Bootstrapper.IsDesignMode Then Return False
            Return Me.CompletedByContactID_ContactLK?.CentreArchive
        End Get
    End Property

    Public ReadOnly Property CompletedByContactID_CentreArchive_Label As String
        Get
            Dim value As String = ""
            If Not UserGetLabelDsc("CompletedByContactID_CentreArchive", value) Then value = XperiosLanguage.GetLanguageString("CentreArchive", "Centre Archive")
            Return value
        End Get
    End Property

    ''' <summary>
    ''' Notspecified always shows CentreArchive, whatever its value.
    ''' </summary>
    Public ReadOnly Property CompletedByContactID_CentreArchive_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("CompletedByContactID_CentreArchive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True

                Case Else
                    Return False
            End Select
        End Get
    End Property


    <VSEditor("", "TeacherArchive")>
    Public ReadOnly Property CompletedByContactID_TeacherArchive As Boolean
        Get
            ' TeacherArchive follows the same design-mode-False then lookup pattern as the other
            ' archive flags.
            If Bootstrapper.IsDesignMode Then Return False
            Return Me.CompletedByContactID_ContactLK?.TeacherArchive
        End Get
    End Property

    Public ReadOnly Property CompletedByContactID_TeacherArchive_Label As String
        Get
            Dim value As String = ""
            If Not UserGetLabelDsc("CompletedByContactID_TeacherArchive", value) Then value = XperiosLanguage.GetLanguageString("TeacherArchive", "Teacher Archive")
            Return value
        End Get
    End Property

    ''' <summary>
    ''' TeacherArchive visibility is decided by user code or defaults to shown.
    ''' </summary>
    Public ReadOnly Property CompletedByContactID_TeacherArchive_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("CompletedByContactID_TeacherArchive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True

                Case Else
                    Return False
            End Select
        End Get
    End Property


    <VSEditor("", "BookerArchive")>
    Public ReadOnly Property CompletedByContactID_BookerArchive As Boolean
        Get
            ' BookerArchive returns False in design mode, otherwise the lookup's BookerArchive.
            If Bootstrapper.IsDesignMode Then Return False
            Return Me.CompletedByContactID_ContactLK?.BookerArchive
        End Get
    End Property

    Public ReadOnly Property CompletedByContactID_BookerArchive_Label As String
        Get
            Dim value As String = ""
            If Not UserGetLabelDsc("CompletedByContactID_BookerArchive", value) Then value = XperiosLanguage.GetLanguageString("BookerArchive", "Booker Archive")
            Return value
        End Get
    End Property

    ''' <summary>
    ''' Notspecified shows BookerArchive in all view modes.
    ''' </summary>
    Public ReadOnly Property CompletedByContactID_BookerArchive_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("CompletedByContactID_BookerArchive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True

                Case Else
                    Return False
            End Select
        End Get
    End Property


    <VSEditor("", "PupilArchive")>
    Public ReadOnly Property CompletedByContactID_PupilArchive As Boolean
        Get
            ' PupilArchive returns False in design mode, otherwise the lookup's PupilArchive.
            If Bootstrapper.IsDesignMode Then Return False
            Return Me.CompletedByContactID_ContactLK?.PupilArchive
        End Get
    End Property

    Public ReadOnly Property CompletedByContactID_PupilArchive_Label As String
        Get
            Dim value As String = ""
            If Not UserGetLabelDsc("CompletedByContactID_PupilArchive", value) Then value = XperiosLanguage.GetLanguageString("PupilArchive", "Pupil Archive")
            Return value
        End Get
    End Property

    ''' <summary>
    ''' Visibility has no data-entry test, so an unset PupilArchive flag still shows.
    ''' </summary>
    Public ReadOnly Property CompletedByContactID_PupilArchive_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("CompletedByContactID_PupilArchive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True

                Case Else
                    Return False
            End Select
        End Get
    End Property


    <VSEditor("", "RepairerArchive")>
    Public ReadOnly Property CompletedByContactID_RepairerArchive As Boolean
        Get
            ' RepairerArchive returns False in design mode, otherwise the lookup's
            ' RepairerArchive.
            If Bootstrapper.IsDesignMode Then Return False
            Return Me.CompletedByContactID_ContactLK?.RepairerArchive
        End Get
    End Property

    Public ReadOnly Property CompletedByContactID_RepairerArchive_Label As String
        Get
            Dim value As String = ""
            If Not UserGetLabelDsc("CompletedByContactID_RepairerArchive", value) Then value = XperiosLanguage.GetLanguageString("RepairerArchive", "Repairer Archive")
            Return value
        End Get
    End Property

    ''' <summary>
    ''' Only user code can hide RepairerArchive, apart from an unlisted enum value.
    ''' </summary>
    Public ReadOnly Property CompletedByContactID_RepairerArchive_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("CompletedByContactID_RepairerArchive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True

                Case Else
                    Return False
            End Select
        End Get
    End Property


    <VSEditor("", "CustomerArchive")>
    Public ReadOnly Property CompletedByContactID_CustomerArchive As Boolean
        Get
            ' CustomerArchive returns False in design mode, otherwise the lookup's
            ' CustomerArchive.
            If Bootstrapper.IsDesignMode Then Return False
            Return Me.CompletedByContactID_ContactLK?.CustomerArchive
        End Get
    End Property

    Public ReadOnly Property CompletedByContactID_CustomerArchive_Label As String
        Get
            Dim value As String = ""
            If Not UserGetLabelDsc("CompletedByContactID_CustomerArchive", value) Then value = XperiosLanguage.GetLanguageString("CustomerArchive", "Customer Archive")
            Return value
        End Get
    End Property

    ''' <summary>
    ''' CustomerArchive shows on Notspecified regardless of ViewMode.
    ''' </summary>
    Public ReadOnly Property CompletedByContactID_CustomerArchive_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("CompletedByContactID_CustomerArchive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True

                Case Else
                    Return False
            End Select
        End Get
    End Property


    <VSEditor("", "AccountNo", MaxLength:=30)>
    Public ReadOnly Property CompletedByContactID_AccountNo As String
        Get
            ' Design mode returns a placeholder text, which makes AccountNo visible in data entry.
            If Bootstrapper.IsDesignMode Then Return "(AccountNo Value)"
            ' The result is Nothing when the lookup object is Nothing.
            Return Me.CompletedByContactID_ContactLK?.AccountNo
        End Get
    End Property

    Public ReadOnly Property CompletedByContactID_AccountNo_Label As String
        Get
            Dim value As String = ""
            ' The language key is "AccountNo" with the default text "Account No".
            If Not UserGetLabelDsc("CompletedByContactID_AccountNo", value) Then value = XperiosLanguage.GetLanguageString("AccountNo", "Account No")
            Return value
        End Get
    End Property

    Public ReadOnly Property CompletedByContactID_AccountNo_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("CompletedByContactID_AccountNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.DataEntry Then
                        ' The same Nothing-equals-empty string rule applies: a missing or empty
                        ' account number hides the field in data entry.
                        Return Not (Me.CompletedByContactID_AccountNo = "")
                    End If
                    Return True

                Case Else
                    Return False
            End Select
        End Get
    End Property


    <VSEditor("", "CustomerNo")>
    Public ReadOnly Property CompletedByContactID_CustomerNo As Integer
        Get
            ' Design mode returns 1 as the sample customer number.
            If Bootstrapper.IsDesignMode Then Return 1
            Return Me.CompletedByContactID_ContactLK?.CustomerNo
        End Get
    End Property

    Public ReadOnly Property CompletedByContactID_CustomerNo_Label As String
        Get
            Dim value As String = ""
            ' The label falls back to the key "CustomerNo" and the default text "Customer No".
            If Not UserGetLabelDsc("CompletedByContactID_CustomerNo", value) Then value = XperiosLanguage.GetLanguageString("CustomerNo", "Customer No")
            Return value
        End Get
    End Property

    Public ReadOnly Property CompletedByContactID_CustomerNo_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("CompletedByContactID_CustomerNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.DataEntry Then
                        ' For an Integer, Nothing means 0. In data entry, customer number 0
                        ' therefore hides the field, while 1, the design-mode sample, shows it.
                        Return Not (Me.CompletedByContactID_CustomerNo = Nothing)
                    End If
                    Return True

                Case Else
                    Return False
            End Select
        End Get
    End Property


    <VSEditor("tblSchool", "SchoolArea")>
    Public ReadOnly Property CompletedByContactID_SchoolArea As Guid?
        Get
            ' The attribute names tblSchool here, yet the value still comes from the contact
            ' lookup object; a fixed Guid stands in while designing.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' This returns Nothing when the lookup object is Nothing, which the HasValue test
            ' below treats as no area.
            Return Me.CompletedByContactID_ContactLK?.SchoolArea
        End Get
    End Property

    Public ReadOnly Property CompletedByContactID_SchoolArea_Label As String
        Get
            Dim value As String = ""
            ' The label falls back to the key "SchoolArea" with "School Area" as the default text.
            If Not UserGetLabelDsc("CompletedByContactID_SchoolArea", value) Then value = XperiosLanguage.GetLanguageString("SchoolArea", "School Area")
            Return value
        End Get
    End Property

    Public ReadOnly Property CompletedByContactID_SchoolArea_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("CompletedByContactID_SchoolArea")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.DataEntry Then
                        ' In data entry, SchoolArea is shown only when the lookup supplied a Guid.
                        Return Me.CompletedByContactID_SchoolArea.HasValue
                    End If
                    Return True

                Case Else
                    Return False
            End Select
        End Get
    End Property


    <VSEditor("tblSchool", "CentreArea")>
    Public ReadOnly Property CompletedByContactID_CentreArea As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' CentreArea has the same Guid? shape as SchoolArea: a fixed Guid in design mode,
            ' otherwise the lookup member or Nothing.
            Return Me.CompletedByContactID_ContactLK?.CentreArea
        End Get
    End Property

    Public ReadOnly Property CompletedByContactID_CentreArea_Label As String
        Get
            Dim value As String = ""
            ' The label falls back to the key "CentreArea" with "Centre Area" as the default text.
            If Not UserGetLabelDsc("CompletedByContactID_CentreArea", value) Then value = XperiosLanguage.GetLanguageString("CentreArea", "Centre Area")
            Return value
        End Get
    End Property

    Public ReadOnly Property CompletedByContactID_CentreArea_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("CompletedByContactID_CentreArea")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.DataEntry Then
                        ' In data entry, CentreArea is hidden when the lookup object is Nothing or
                        ' its CentreArea is empty.
                        Return Me.CompletedByContactID_CentreArea.HasValue
                    End If
                    Return True

                Case Else
                    Return False
            End Select
        End Get
    End Property


    <VSEditor("tblSchool", "TeacherArea")>
    Public ReadOnly Property CompletedByContactID_TeacherArea As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' TeacherArea has the same Guid? shape: a fixed Guid in design mode, otherwise the
            ' lookup member or Nothing.
            Return Me.CompletedByContactID_ContactLK?.TeacherArea
        End Get
    End Property

    Public ReadOnly Property CompletedByContactID_TeacherArea_Label As String
        Get
            Dim value As String = ""
            ' The label falls back to the key "TeacherArea" with "Teacher Area" as the default
            ' text.
            If Not UserGetLabelDsc("CompletedByContactID_TeacherArea", value) Then value = XperiosLanguage.GetLanguageString("TeacherArea", "Teacher Area")
            Return value
        End Get
    End Property

    ''' <summary>
    ''' Visibility is the three-stage decision, with HasValue as the data-entry test.
    ''' </summary>
    Public ReadOnly Property CompletedByContactID_TeacherArea_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("CompletedByContactID_TeacherArea")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.DataEntry Then
                        ' Outside data entry this line is never reached, and the field shows
                        ' whether or not TeacherArea has a value.
                        Return Me.CompletedByContactID_TeacherArea.HasValue
                    End If
                    Return True

                Case Else
                    Return False
            End Select
        End Get
    End Property


End Class
