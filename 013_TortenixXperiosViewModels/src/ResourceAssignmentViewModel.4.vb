' Exposes a contact and a hire, reached through ContactID_ContactLK and HireID_HireLK, as flat
' display properties of the resource assignment view model. Each field follows the same chain. A
' value getter returns a fixed sample in design mode and otherwise reads the lookup with null
' propagation and a fallback. A Label getter asks user code first and then the language strings. A
' Visible getter asks user code first and then, in Modify mode, tests the value getter for
' emptiness, and the dates also get a Formatted getter that asks user code before applying
' dd-MMM-yy. The properties keep no fields of their own, so each result depends only on the
' lookups, ViewMode, the design-mode switch and the user-code hooks at the moment of the read.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.ViewModels.TortenixCoreEnums

Partial Public Class ResourceAssignmentViewModel
    Inherits ListModifyItemBaseViewModel

#Region "Wrapped KeyContact ContactID"
#Region "Contact Properties"
    ''' <summary>
    ''' Read-only wrappers over the contact and hire lookups. Every value, label and visibility flag
    ''' is worked out again on each read from ContactID_ContactLK or HireID_HireLK, and nothing in
    ''' these properties writes back to either lookup.
    ''' </summary>
    Public ReadOnly Property ContactID_SchoolArchive_Visible As Boolean
        Get

            ' Visibility rule shared by every field in this class. An explicit Hide or Show from
            ' user code wins. Notspecified defaults to shown, and some fields are hidden when
            ' empty in Modify mode. Any other result hides the field.
            Select Case UserCodeCheckVisibility("ContactID_SchoolArchive")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    ' Both branches return True, so under Notspecified the archive flag always
                    ' shows, whether it is True or False. A False flag is not treated as empty,
                    ' unlike the text, number, area and date fields.
                    If ViewMode = XperiosViewModes.Modify Then
                        Return True
                    End If

                    Return True
                ' Any result from UserCodeCheckVisibility other than Hide, Show or Notspecified
                ' ends here, so unrecognised results hide the field rather than show it. Every
                ' Visible getter in this class ends with this same fallback.
                Case Else
                    Return False
            End Select

        End Get
    End Property

    ''' <summary>
    ''' The attribute's second argument, CentreArchive, is the bare field name that the label getter
    ''' below also uses as its language key, while the user-code hooks use the ContactID_ prefixed
    ''' name.
    ''' </summary>
    <VSEditor("", "CentreArchive")>
    Public ReadOnly Property ContactID_CentreArchive As Boolean
        Get
            ' The design-mode check comes before the lookup is read, so the designer gets a fixed
            ' sample value and ContactID_ContactLK is never evaluated.
            If Bootstrapper.IsDesignMode Then
                ' The designer sample is False, but the Visible getter for this flag never reads
                ' the value, so the sample has no effect on whether the flag shows in the
                ' designer.
                Return False
            End If
            ' A missing contact reads as False, the same as a flag that is stored as False.
            Return If(ContactID_ContactLK?.CentreArchive, False)
        End Get
    End Property

    ''' <summary>
    ''' Nothing is cached. Each read calls UserGetLabelDsc again and, failing that, the language
    ''' lookup, so a change in either source is picked up on the next read.
    ''' </summary>
    Public ReadOnly Property ContactID_CentreArchive_Label As String
        Get
            ' label starts empty and is passed to UserGetLabelDsc. When that call returns True,
            ' label is returned exactly as it stands afterwards, even if it is still empty, and
            ' the language lookup is skipped.
            Dim label As String = ""
            ' A label supplied by user code takes precedence over the language lookup. The
            ' user-code key carries the ContactID_ prefix, while the language key is the bare
            ' field name.
            If UserGetLabelDsc("ContactID_CentreArchive", label) = False Then
                ' Example: with no user-code label this asks XperiosLanguage for key
                ' CentreArchive, passes 'Centre Archive' as the second argument, and returns the
                ' result.
                label = XperiosLanguage.GetLanguageString("CentreArchive", "Centre Archive")
            End If

            Return label
        End Get
    End Property

    Public ReadOnly Property ContactID_CentreArchive_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("ContactID_CentreArchive")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                ' As for the school archive flag, this branch shows the flag whatever its value.
                ' ContactID_CentreArchive is not read here at all, so even a missing contact
                ' leaves the flag visible.
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = XperiosViewModes.Modify Then
                        Return True
                    End If

                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property

    <VSEditor("", "TeacherArchive")>
    Public ReadOnly Property ContactID_TeacherArchive As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            End If
            ' The lookup is re-read on every call, so when ContactID_ContactLK holds another
            ' contact the next read returns that contact's TeacherArchive, with no stale copy kept
            ' here.
            Return If(ContactID_ContactLK?.TeacherArchive, False)
        End Get
    End Property

    Public ReadOnly Property ContactID_TeacherArchive_Label As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("ContactID_TeacherArchive", label) = False Then
                label = XperiosLanguage.GetLanguageString("TeacherArchive", "Teacher Archive")
            End If

            Return label
        End Get
    End Property

    Public ReadOnly Property ContactID_TeacherArchive_Visible As Boolean
        Get

            ' Each user-code key in this class is the property name without its _Visible, _Label
            ' or _Formatted suffix, so the one key ContactID_TeacherArchive serves both the
            ' visibility hook and the label hook of this field.
            Select Case UserCodeCheckVisibility("ContactID_TeacherArchive")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = XperiosViewModes.Modify Then
                        Return True
                    End If

                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property

    <VSEditor("", "BookerArchive")>
    Public ReadOnly Property ContactID_BookerArchive As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            End If
            ' The null-conditional read yields Nothing when there is no contact, and If turns any
            ' Nothing into False. Otherwise the contact's BookerArchive value is returned as it
            ' stands.
            Return If(ContactID_ContactLK?.BookerArchive, False)
        End Get
    End Property

    Public ReadOnly Property ContactID_BookerArchive_Label As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("ContactID_BookerArchive", label) = False Then
                label = XperiosLanguage.GetLanguageString("BookerArchive", "Booker Archive")
            End If

            Return label
        End Get
    End Property

    Public ReadOnly Property ContactID_BookerArchive_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("ContactID_BookerArchive")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                ' Example: with Notspecified, Modify mode and a contact whose BookerArchive is
                ' False, the getter still returns True, the same result as for a contact whose
                ' flag is True.
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = XperiosViewModes.Modify Then
                        Return True
                    End If

                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property

    <VSEditor("", "PupilArchive")>
    Public ReadOnly Property ContactID_PupilArchive As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            End If
            ' Reading through ContactID_ContactLK each time means the pupil flag always matches
            ' the contact the lookup currently yields, and the getter sets nothing in return.
            Return If(ContactID_ContactLK?.PupilArchive, False)
        End Get
    End Property

    Public ReadOnly Property ContactID_PupilArchive_Label As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("ContactID_PupilArchive", label) = False Then
                label = XperiosLanguage.GetLanguageString("PupilArchive", "Pupil Archive")
            End If

            Return label
        End Get
    End Property

    Public ReadOnly Property ContactID_PupilArchive_Visible As Boolean
        Get

            ' Pupil archive visibility is decided without reading ContactID_PupilArchive, so
            ' changes to the contact never alter this result. Only user code, through Hide or an
            ' unrecognised result, can hide it.
            Select Case UserCodeCheckVisibility("ContactID_PupilArchive")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = XperiosViewModes.Modify Then
                        Return True
                    End If

                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property

    <VSEditor("", "RepairerArchive")>
    Public ReadOnly Property ContactID_RepairerArchive As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            End If
            Return If(ContactID_ContactLK?.RepairerArchive, False)
        End Get
    End Property

    Public ReadOnly Property ContactID_RepairerArchive_Label As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("ContactID_RepairerArchive", label) = False Then
                label = XperiosLanguage.GetLanguageString("RepairerArchive", "Repairer Archive")
            End If

            Return label
        End Get
    End Property

    Public ReadOnly Property ContactID_RepairerArchive_Visible As Boolean
        Get

            ' Example: when user code returns Show for ContactID_RepairerArchive, the getter
            ' returns True at once without looking at ViewMode or the contact.
            Select Case UserCodeCheckVisibility("ContactID_RepairerArchive")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = XperiosViewModes.Modify Then
                        Return True
                    End If

                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property

    <VSEditor("", "CustomerArchive")>
    Public ReadOnly Property ContactID_CustomerArchive As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            End If
            Return If(ContactID_ContactLK?.CustomerArchive, False)
        End Get
    End Property

    Public ReadOnly Property ContactID_CustomerArchive_Label As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("ContactID_CustomerArchive", label) = False Then
                label = XperiosLanguage.GetLanguageString("CustomerArchive", "Customer Archive")
            End If

            Return label
        End Get
    End Property

    Public ReadOnly Property ContactID_CustomerArchive_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("ContactID_CustomerArchive")
                ' Apart from an unrecognised result, Hide is the only way this flag can be hidden,
                ' since no branch in this getter tests the flag or the contact.
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = XperiosViewModes.Modify Then
                        Return True
                    End If

                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property

    ''' <summary>
    ''' MaxLength:=30 sits only on the attribute. The getter returns the stored account number
    ''' unchanged, with no trimming or length check.
    ''' </summary>
    <VSEditor("", "AccountNo", MaxLength:=30)>
    Public ReadOnly Property ContactID_AccountNo As String
        Get
            ' Each design-mode sample in this class passes its field's empty test. Text samples
            ' are non-empty, the number is 1, the areas and the form hold a parsed Guid, and the
            ' dates hold 1 January 2000, so under Notspecified every field shows in the designer.
            If Bootstrapper.IsDesignMode Then
                Return "(AccountNo Value)"
            End If
            ' A missing contact yields Nothing rather than an empty string. The visibility rule
            ' treats both the same.
            Return ContactID_ContactLK?.AccountNo
        End Get
    End Property

    Public ReadOnly Property ContactID_AccountNo_Label As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("ContactID_AccountNo", label) = False Then
                label = XperiosLanguage.GetLanguageString("AccountNo", "Account No")
            End If

            Return label
        End Get
    End Property

    Public ReadOnly Property ContactID_AccountNo_Visible As Boolean
        Get

            ' Unlike the archive flags, the account number's visibility reads the value getter, so
            ' each call here also reads ContactID_ContactLK once.
            Select Case UserCodeCheckVisibility("ContactID_AccountNo")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = XperiosViewModes.Modify Then
                        ' VB string equality treats Nothing and "" as equal. A missing contact, a
                        ' null account number and an empty one all hide the field in Modify mode.
                        If ContactID_AccountNo = "" Then
                            ' Example in Modify mode: an account number of 'AC-17' shows, while
                            ' Nothing or '' hides. A value of a single space is not equal to ''
                            ' and therefore shows.
                            Return False
                        Else
                            Return True
                        End If
                    End If

                    ' Outside Modify mode the field shows even when it is empty.
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property

    <VSEditor("", "CustomerNo")>
    Public ReadOnly Property ContactID_CustomerNo As Integer
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If
            ' A missing contact gives 0. The visibility rule below treats 0 as empty.
            Return If(ContactID_ContactLK?.CustomerNo, 0)
        End Get
    End Property

    Public ReadOnly Property ContactID_CustomerNo_Label As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("ContactID_CustomerNo", label) = False Then
                label = XperiosLanguage.GetLanguageString("CustomerNo", "Customer No")
            End If

            Return label
        End Get
    End Property

    Public ReadOnly Property ContactID_CustomerNo_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("ContactID_CustomerNo")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = XperiosViewModes.Modify Then
                        ' The getter's fallback of 0 for a missing contact is what this test
                        ' catches. A stored customer number of 0 is hidden in the same way and
                        ' cannot be told apart from a missing contact.
                        If ContactID_CustomerNo = 0 Then
                            ' Example in Modify mode: CustomerNo 1042 shows, and a missing contact
                            ' or a stored 0 hides. A negative number is non-zero, so it shows.
                            Return False
                        Else
                            Return True
                        End If
                    End If

                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property

    ''' <summary>
    ''' The first attribute argument is tblSchool for the three area fields and empty for the other
    ''' contact fields. The getters themselves treat every area the same way.
    ''' </summary>
    <VSEditor("tblSchool", "SchoolArea")>
    Public ReadOnly Property ContactID_SchoolArea As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Return ContactID_ContactLK?.SchoolArea
        End Get
    End Property

    Public ReadOnly Property ContactID_SchoolArea_Label As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("ContactID_SchoolArea", label) = False Then
                label = XperiosLanguage.GetLanguageString("SchoolArea", "School Area")
            End If

            Return label
        End Get
    End Property

    Public ReadOnly Property ContactID_SchoolArea_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("ContactID_SchoolArea")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = XperiosViewModes.Modify Then
                        ' Only a null area counts as empty. Any Guid value keeps the field visible
                        ' in Modify mode, whatever it holds.
                        If ContactID_SchoolArea Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    End If

                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property

    <VSEditor("tblSchool", "CentreArea")>
    Public ReadOnly Property ContactID_CentreArea As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            ' A missing contact and a contact with no centre area both yield Nothing here.
            Return ContactID_ContactLK?.CentreArea
        End Get
    End Property

    Public ReadOnly Property ContactID_CentreArea_Label As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("ContactID_CentreArea", label) = False Then
                label = XperiosLanguage.GetLanguageString("CentreArea", "Centre Area")
            End If

            Return label
        End Get
    End Property

    Public ReadOnly Property ContactID_CentreArea_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("ContactID_CentreArea")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = XperiosViewModes.Modify Then
                        ' The getter already folds a missing contact into Nothing, so this one
                        ' test covers both cases with no separate check of ContactID_ContactLK.
                        If ContactID_CentreArea Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    End If

                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property

    <VSEditor("tblSchool", "TeacherArea")>
    Public ReadOnly Property ContactID_TeacherArea As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Return ContactID_ContactLK?.TeacherArea
        End Get
    End Property

    Public ReadOnly Property ContactID_TeacherArea_Label As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("ContactID_TeacherArea", label) = False Then
                label = XperiosLanguage.GetLanguageString("TeacherArea", "Teacher Area")
            End If

            Return label
        End Get
    End Property

    Public ReadOnly Property ContactID_TeacherArea_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("ContactID_TeacherArea")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = XperiosViewModes.Modify Then
                        ' Example in Modify mode: a contact with any TeacherArea Guid shows the
                        ' field, while a contact with no teacher area, or no contact at all, hides
                        ' it.
                        If ContactID_TeacherArea Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    End If

                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property

    ''' <summary>
    ''' As with AccountNo, the 100-character limit is declared on the attribute only and is not
    ''' applied by this getter.
    ''' </summary>
    <VSEditor("", "SchoolName", MaxLength:=100)>
    Public ReadOnly Property ContactID_SchoolName As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(SchoolName Value)"
            End If
            Return ContactID_ContactLK?.SchoolName
        End Get
    End Property

    Public ReadOnly Property ContactID_SchoolName_Label As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("ContactID_SchoolName", label) = False Then
                label = XperiosLanguage.GetLanguageString("SchoolName", "School Name")
            End If

            Return label
        End Get
    End Property

    Public ReadOnly Property ContactID_SchoolName_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("ContactID_SchoolName")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = XperiosViewModes.Modify Then
                        ' A null school name and an empty one both hide the field in Modify mode.
                        If ContactID_SchoolName = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    End If

                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property

#End Region
#End Region

#Region "Wrapped KeyContact HireID"
#Region "Hire Properties"
    ''' <summary>
    ''' ApplicationDateTime is the only non-nullable date here. That is why it falls back to
    ''' DateTime.MinValue, formats even without a hire, and is tested with = Nothing rather than Is
    ''' Nothing.
    ''' </summary>
    <VSEditor("tblHire", "ApplicationDateTime")>
    Public ReadOnly Property HireID_ApplicationDateTime As DateTime
        Get
            If Bootstrapper.IsDesignMode Then
                ' CDate parses this sample text using the current culture settings.
                Return CDate("01-Jan-2000")
            End If
            ' DateTime is not nullable here, so a missing hire yields DateTime.MinValue rather
            ' than an empty value. The visibility rule below relies on this exact fallback.
            Return If(HireID_HireLK?.ApplicationDateTime, DateTime.MinValue)
        End Get
    End Property

    ''' <summary>
    ''' The formatted text reads HireID_ApplicationDateTime rather than the lookup directly, so it
    ''' inherits both the design-mode sample and the MinValue fallback.
    ''' </summary>
    Public ReadOnly Property HireID_ApplicationDateTime_Formatted As String
        Get
            ' show starts empty. When UserGetFormattedValue returns True, show is returned as that
            ' call leaves it and the built-in format is not applied.
            Dim show As String = ""
            ' A formatted value supplied by user code overrides the built-in dd-MMM-yy format
            ' entirely, including for a missing hire.
            If Me.UserGetFormattedValue("HireID_ApplicationDateTime", show) = False Then
                ' Without a hire this formats DateTime.MinValue, so the text is never empty,
                ' unlike the nullable dates further down. The month abbreviation follows
                ' CurrentUICulture, not CurrentCulture. With an English UI culture, 1 January 2000
                ' renders as "01-Jan-00".
                show = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", HireID_ApplicationDateTime)
            End If
            ' Example: with no hire and no user formatting, DateTime.MinValue renders as
            ' '01-Jan-01' under an English UI culture, even though the same field is hidden in
            ' Modify mode.
            Return show
        End Get
    End Property

    Public ReadOnly Property HireID_ApplicationDateTime_Label As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("HireID_ApplicationDateTime", label) = False Then
                label = XperiosLanguage.GetLanguageString("ApplicationDateTime", "Application Date Time")
            End If

            Return label
        End Get
    End Property

    Public ReadOnly Property HireID_ApplicationDateTime_Visible As Boolean
        Get

            ' User-code Hide or Show is checked before the date, so a Show keeps the field visible
            ' even with no hire, where the formatted text is the MinValue rendering.
            Select Case UserCodeCheckVisibility("HireID_ApplicationDateTime")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = XperiosViewModes.Modify Then
                        ' Comparing a DateTime with Nothing tests for DateTime.MinValue, the
                        ' default of the type. A missing hire makes the getter return MinValue, so
                        ' in Modify mode this hides the field. Changing the getter's fallback to
                        ' any other date would stop this test from recognising the empty case.
                        If HireID_ApplicationDateTime = Nothing Then
                            ' Example in Modify mode: a hire with any application date other than
                            ' DateTime.MinValue shows. No hire hides the field, and so does a hire
                            ' whose stored date is MinValue.
                            Return False
                        Else
                            Return True
                        End If
                    End If

                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property

    <VSEditor("tblHire", "OfferDate")>
    Public ReadOnly Property HireID_OfferDate As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                ' CDate yields a Date, which widens to Date? here, so the designer sees an offer
                ' date that has a value.
                Return CDate("01-Jan-2000")
            End If
            ' A missing hire and a hire with no offer date both yield Nothing, so the formatted
            ' text and the visibility rule handle them identically.
            Return HireID_HireLK?.OfferDate
        End Get
    End Property

    Public ReadOnly Property HireID_OfferDate_Formatted As String
        Get
            Dim show As String = ""
            If Me.UserGetFormattedValue("HireID_OfferDate", show) = False Then
                If HireID_OfferDate.HasValue Then
                    ' The nullable is boxed before formatting, and a boxed Date? with a value
                    ' becomes a plain Date, so the dd-MMM-yy pattern applies. When there is no
                    ' value, the HasValue test leaves the text as "", which matches the field
                    ' being hidden in Modify mode.
                    show = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", HireID_OfferDate)
                End If
            End If
            ' Without a user-code value the result is either the formatted date or '', never
            ' Nothing, because String.Format always returns text.
            Return show
        End Get
    End Property

    Public ReadOnly Property HireID_OfferDate_Label As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("HireID_OfferDate", label) = False Then
                label = XperiosLanguage.GetLanguageString("OfferDate", "Offer Date")
            End If

            Return label
        End Get
    End Property

    Public ReadOnly Property HireID_OfferDate_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("HireID_OfferDate")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = XperiosViewModes.Modify Then
                        ' For the nullable dates, Is Nothing is the empty test. The formatted text
                        ' for such a date is "" as well, so being hidden and being blank always
                        ' coincide.
                        If HireID_OfferDate Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    End If

                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property

    <VSEditor("tblHire", "AcceptedDate")>
    Public ReadOnly Property HireID_AcceptedDate As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            End If
            ' A hire without an accepted date and no hire at all both give Nothing here, and they
            ' reach the same branches in the formatted and visible getters.
            Return HireID_HireLK?.AcceptedDate
        End Get
    End Property

    Public ReadOnly Property HireID_AcceptedDate_Formatted As String
        Get
            Dim show As String = ""
            If Me.UserGetFormattedValue("HireID_AcceptedDate", show) = False Then
                If HireID_AcceptedDate.HasValue Then
                    show = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", HireID_AcceptedDate)
                End If
            End If
            Return show
        End Get
    End Property

    Public ReadOnly Property HireID_AcceptedDate_Label As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("HireID_AcceptedDate", label) = False Then
                label = XperiosLanguage.GetLanguageString("AcceptedDate", "Accepted Date")
            End If

            Return label
        End Get
    End Property

    Public ReadOnly Property HireID_AcceptedDate_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("HireID_AcceptedDate")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = XperiosViewModes.Modify Then
                        ' Example in Modify mode: a hire with an accepted date shows the field. A
                        ' hire without one hides it, and its formatted text is '' at the same
                        ' time.
                        If HireID_AcceptedDate Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    End If

                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property

    <VSEditor("tblHire", "FinishDate")>
    Public ReadOnly Property HireID_FinishDate As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            End If
            ' FinishDate is read independently of StartDate. Nothing here compares the two, so a
            ' finish date earlier than the start date is shown as stored.
            Return HireID_HireLK?.FinishDate
        End Get
    End Property

    Public ReadOnly Property HireID_FinishDate_Formatted As String
        Get
            Dim show As String = ""
            If Me.UserGetFormattedValue("HireID_FinishDate", show) = False Then
                If HireID_FinishDate.HasValue Then
                    show = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", HireID_FinishDate)
                End If
            End If
            Return show
        End Get
    End Property

    Public ReadOnly Property HireID_FinishDate_Label As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("HireID_FinishDate", label) = False Then
                label = XperiosLanguage.GetLanguageString("FinishDate", "Finish Date")
            End If

            Return label
        End Get
    End Property

    Public ReadOnly Property HireID_FinishDate_Visible As Boolean
        Get

            ' The finish date's visibility depends only on user code, ViewMode and whether
            ' FinishDate has a value, never on the other hire dates.
            Select Case UserCodeCheckVisibility("HireID_FinishDate")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = XperiosViewModes.Modify Then
                        If HireID_FinishDate Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    End If

                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property

    <VSEditor("tblHire", "StartDate")>
    Public ReadOnly Property HireID_StartDate As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            End If
            ' Each read of HireID_StartDate goes back to HireID_HireLK, so the Formatted and
            ' Visible getters below each trigger their own lookup read.
            Return HireID_HireLK?.StartDate
        End Get
    End Property

    Public ReadOnly Property HireID_StartDate_Formatted As String
        Get
            Dim show As String = ""
            If Me.UserGetFormattedValue("HireID_StartDate", show) = False Then
                ' The HasValue test reads the property once and the String.Format argument reads
                ' it again, so the lookup is consulted twice whenever a start date is formatted.
                If HireID_StartDate.HasValue Then
                    show = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", HireID_StartDate)
                End If
            End If
            Return show
        End Get
    End Property

    Public ReadOnly Property HireID_StartDate_Label As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("HireID_StartDate", label) = False Then
                label = XperiosLanguage.GetLanguageString("StartDate", "Start Date")
            End If

            Return label
        End Get
    End Property

    Public ReadOnly Property HireID_StartDate_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("HireID_StartDate")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = XperiosViewModes.Modify Then
                        If HireID_StartDate Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    End If

                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property

    ''' <summary>
    ''' Unlike the nullable form property below, this Guid cannot be Nothing, so a missing hire
    ''' cannot be told apart from a stored Guid.Empty through this property.
    ''' </summary>
    <VSEditor("tblHire", "ServiceType")>
    Public ReadOnly Property HireID_ServiceType As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            ' The property cannot hold null, so a missing hire yields Guid.Empty instead.
            Return If(HireID_HireLK?.ServiceType, Guid.Empty)
        End Get
    End Property

    Public ReadOnly Property HireID_ServiceType_Label As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("HireID_ServiceType", label) = False Then
                label = XperiosLanguage.GetLanguageString("ServiceType", "Service Type")
            End If

            Return label
        End Get
    End Property

    Public ReadOnly Property HireID_ServiceType_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("HireID_ServiceType")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = XperiosViewModes.Modify Then
                        ' Service type has no empty test, so under Notspecified it is always
                        ' shown, even for a missing hire.
                        Return True
                    End If

                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property

    ''' <summary>
    ''' This is the largest MaxLength in this class. As elsewhere, the limit is only declared on the
    ''' attribute, and the getter returns the notes unchanged.
    ''' </summary>
    <VSEditor("tblHire", "Notes", MaxLength:=1000)>
    Public ReadOnly Property HireID_Notes As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Notes Value)"
            End If
            ' A missing hire yields Nothing. A hire with no notes may yield Nothing or "", and the
            ' visibility rule accepts either.
            Return HireID_HireLK?.Notes
        End Get
    End Property

    Public ReadOnly Property HireID_Notes_Label As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("HireID_Notes", label) = False Then
                ' Here the language key and the second argument are both 'Notes', since the field
                ' name is a single word.
                label = XperiosLanguage.GetLanguageString("Notes", "Notes")
            End If

            Return label
        End Get
    End Property

    Public ReadOnly Property HireID_Notes_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("HireID_Notes")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = XperiosViewModes.Modify Then
                        ' As with the contact text fields, a null note and an empty one both count
                        ' as empty here.
                        If HireID_Notes = "" Then
                            ' Example in Modify mode: notes reading 'Late return' show, and
                            ' Nothing or '' hide. Notes made only of spaces are not equal to '',
                            ' so they show.
                            Return False
                        Else
                            Return True
                        End If
                    End If

                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property

    ''' <summary>
    ''' Guid? keeps no form apart from a stored Guid, which the non-nullable ServiceType cannot do.
    ''' </summary>
    <VSEditor("tblHire", "AdditionalInformationForm")>
    Public ReadOnly Property HireID_AdditionalInformationForm As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            ' A missing hire and a hire with no form both yield Nothing.
            Return HireID_HireLK?.AdditionalInformationForm
        End Get
    End Property

    Public ReadOnly Property HireID_AdditionalInformationForm_Label As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("HireID_AdditionalInformationForm", label) = False Then
                label = XperiosLanguage.GetLanguageString("AdditionalInformationForm", "Additional Information Form")
            End If

            Return label
        End Get
    End Property

    Public ReadOnly Property HireID_AdditionalInformationForm_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("HireID_AdditionalInformationForm")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = XperiosViewModes.Modify Then
                        ' Only a null form counts as empty; any Guid value keeps the field visible
                        ' in Modify mode.
                        If HireID_AdditionalInformationForm Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    End If

                    ' Outside Modify mode the form field shows even when no form is attached, as
                    ' on every Notspecified path in this class.
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property

#End Region
#End Region

End Class
