' Exposes read-only, display-ready values for fields of the venue contact linked to an activity
' plan, plus one field of the linked debtor, so a view can bind to them without touching the
' underlying lookup objects. Each field follows the same chain: a value property reads one member
' of VenueID_ContactLK or Debtor_DebtorLK through a null-conditional access, and companion Label,
' Formatted and Visible properties first ask a user-code hook and fall back to built-in behaviour
' when the hook does not answer. The shared state is the lookup objects, Me.ViewMode and
' Bootstrapper.IsDesignMode. Nothing is cached, so every getter recomputes on each read, and each
' Visible getter may call its value getter. No call order is required beyond the lookups being set
' before real values are expected.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports TortenixCoreEnums = Tortenix.Xperios.Core.TortenixCoreEnums

Partial Public Class ActivityPlanViewModel
#Region " PROPERTIES "
#Region " tblActivityPlan-Code.txt "

#Region "Field- VenueID.BusinessType_Visible - VenueID (tblContact-BusinessType)"

    ''' <summary>
    ''' Decides whether the BusinessType field of the venue is shown. An explicit Hide or Show from
    ''' the user-code hook wins outright. Otherwise the field is hidden only in Read mode when its
    ''' value is Nothing, so an empty field stays available for input in other modes.
    ''' </summary>
    Public ReadOnly Property VenueID_BusinessType_Visible As Boolean
        Get
            ' NameOf passes the property name as the key, so the hook sees "VenueID_BusinessType",
            ' and renaming the property renames the key with it. Any hook logic keyed on the old
            ' text would then stop matching.
            Select Case Me.UserCodeCheckVisibility(NameOf(Me.VenueID_BusinessType))
                Case Enums.CheckVisibilityEnum.Hide
                    Return False
                Case Enums.CheckVisibilityEnum.Show
                    Return True
                Case Enums.CheckVisibilityEnum.Notspecified
                    ' Only Read mode hides empty values. Every other CrudMode falls to the Else
                    ' branch and shows the field regardless of content.
                    If Me.ViewMode = TortenixCoreEnums.CrudMode.Read Then
                        ' Is Nothing is true for a null reference or for a nullable with no value,
                        ' which makes this test work whichever of those the property returns.
                        If Me.VenueID_BusinessType Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            ' Reached only when the hook returns a CheckVisibilityEnum value other than the three
            ' handled cases. Such a value hides the field.
            Return False
        End Get
    End Property
#End Region

#Region "Field- VenueID.Longitude-VenueID (tblContact-Longitude)"
    ''' <summary>
    ''' The attribute arguments pair this property with the Longitude column of tblContact. No
    ''' MaxLength is given because the value is numeric.
    ''' </summary>
    <VSEditor("tblContact", "Longitude")>
    Public ReadOnly Property VenueID_Longitude As Single
        Get
            ' In design mode the getter returns before touching VenueID_ContactLK. A designer
            ' surface therefore never needs a loaded contact.
            If Bootstrapper.IsDesignMode Then Return 1.0F
            ' The ?. access yields a Nullable(Of Single), and If() coalesces it. With no contact
            ' loaded the result is 0.0F. A contact with Longitude -1.25 returns -1.25F unchanged.
            Return If(VenueID_ContactLK?.Longitude, 0.0F)
        End Get
    End Property
    ''' <summary>
    ''' Gives the user-code formatter first say. Otherwise the raw number is turned into text.
    ''' </summary>
    Public ReadOnly Property VenueID_Longitude_Formatted As String
        Get
            Dim result = ""
            ' When the hook returns True, the property returns whatever text it left in result.
            ' When it returns False, the default formatting below is used instead.
            If Not Me.UserGetFormattedValue(NameOf(Me.VenueID_Longitude), result) Then
                ' String.Format without a format provider uses the thread's current culture, so
                ' 12.5F renders as "12.5" or "12,5" depending on the decimal separator of that
                ' culture.
                Return String.Format("{0}", VenueID_Longitude)
            End If
            Return result
        End Get
    End Property
    ''' <summary>
    ''' The label text comes from the user-code hook when it supplies one. Otherwise XperiosLanguage
    ''' is asked for the translation of the "Longitude" key.
    ''' </summary>
    Public ReadOnly Property VenueID_Longitude_Label As String
        Get
            Dim result = ""
            If Not Me.UserGetLabelDsc(NameOf(Me.VenueID_Longitude), result) Then
                ' The first argument is the language key and the second is the text passed
                ' alongside it. Changing the key means the translation tables must carry the new
                ' key.
                Return XperiosLanguage.GetLanguageString("Longitude", "Longitude")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Applies the same three-way decision as the other Visible properties, but the emptiness test
    ''' here has to work on a non-nullable Single.
    ''' </summary>
    Public ReadOnly Property VenueID_Longitude_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(Me.VenueID_Longitude))
                Case Enums.CheckVisibilityEnum.Hide
                    Return False
                Case Enums.CheckVisibilityEnum.Show
                    Return True
                Case Enums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.CrudMode.Read Then
                        ' For a Single, comparing with Nothing means comparing with 0.0F. A
                        ' missing contact (coalesced to 0) is therefore hidden in Read mode, and
                        ' so is a stored longitude of exactly 0, while -0.5F stays visible.
                        If Me.VenueID_Longitude = Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            ' Any CheckVisibilityEnum value outside the three cases hides the field.
            Return False
        End Get
    End Property

#End Region


#Region "Field- VenueID.Latitude-VenueID (tblContact-Latitude)"
    ''' <summary>
    ''' Mirrors the Longitude field against the Latitude column of tblContact, with the same
    ''' design-mode short cut and zero default.
    ''' </summary>
    <VSEditor("tblContact", "Latitude")>
    Public ReadOnly Property VenueID_Latitude As Single
        Get
            If Bootstrapper.IsDesignMode Then Return 1.0F
            ' Coalesces to 0.0F when VenueID_ContactLK is Nothing, so callers always receive a
            ' number, never a null.
            Return If(VenueID_ContactLK?.Latitude, 0.0F)
        End Get
    End Property
    Public ReadOnly Property VenueID_Latitude_Formatted As String
        Get
            Dim result = ""
            ' A user-code formatter, when present, overrides the culture-dependent default on the
            ' next line.
            If Not Me.UserGetFormattedValue(NameOf(Me.VenueID_Latitude), result) Then
                ' Current-culture formatting, as with Longitude. 51.5F becomes "51.5" or "51,5".
                Return String.Format("{0}", VenueID_Latitude)
            End If
            Return result
        End Get
    End Property
    Public ReadOnly Property VenueID_Latitude_Label As String
        Get
            Dim result = ""
            If Not Me.UserGetLabelDsc(NameOf(Me.VenueID_Latitude), result) Then
                ' Falls back to the translated "Latitude" label only when the hook supplies no
                ' label text.
                Return XperiosLanguage.GetLanguageString("Latitude", "Latitude")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Decides Latitude visibility: hook first, then the Read-mode emptiness test, otherwise shown.
    ''' </summary>
    Public ReadOnly Property VenueID_Latitude_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(Me.VenueID_Latitude))
                Case Enums.CheckVisibilityEnum.Hide
                    Return False
                Case Enums.CheckVisibilityEnum.Show
                    Return True
                Case Enums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.CrudMode.Read Then
                        ' Zero counts as empty. A latitude of exactly 0, or a missing contact,
                        ' hides the field in Read mode.
                        If Me.VenueID_Latitude = Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

#End Region

#Region "Field- VenueID.BlockAllCommunication-VenueID (tblContact-BlockAllCommunication)"
    ''' <summary>
    ''' Boolean flag read from the venue contact. Unlike the numeric fields, it has no Formatted
    ''' companion.
    ''' </summary>
    <VSEditor("tblContact", "BlockAllCommunication")>
    Public ReadOnly Property VenueID_BlockAllCommunication As Boolean
        Get
            ' Design mode returns False without touching the lookup.
            If Bootstrapper.IsDesignMode Then Return False
            ' A missing contact yields False through the coalesce, which reads the same as an
            ' unset flag.
            Return If(VenueID_ContactLK?.BlockAllCommunication, False)
        End Get
    End Property
    Public ReadOnly Property VenueID_BlockAllCommunication_Label As String
        Get
            Dim result = ""
            If Not Me.UserGetLabelDsc(NameOf(Me.VenueID_BlockAllCommunication), result) Then
                ' The two-word fallback text differs from the key "BlockAllCommunication", so only
                ' the key has to match the translation tables.
                Return XperiosLanguage.GetLanguageString("BlockAllCommunication", "Block All Communication")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' For this Boolean field both branches of the Notspecified case return True. Unless the hook
    ''' says Hide, the checkbox is always visible, because False is a meaningful value here rather
    ''' than an empty one.
    ''' </summary>
    Public ReadOnly Property VenueID_BlockAllCommunication_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(Me.VenueID_BlockAllCommunication))
                Case Enums.CheckVisibilityEnum.Hide
                    Return False
                Case Enums.CheckVisibilityEnum.Show
                    Return True
                Case Enums.CheckVisibilityEnum.Notspecified
                    ' No emptiness test is made in Read mode. The ViewMode check has no effect on
                    ' the outcome.
                    If Me.ViewMode = TortenixCoreEnums.CrudMode.Read Then
                        Return True
                    Else
                        Return True
                    End If
            End Select
            ' Only an unrecognised hook result reaches this line and hides the field.
            Return False
        End Get
    End Property

#End Region


#Region "Field- VenueID.Tags-VenueID (tblContact-Tags)"
    ''' <summary>
    ''' String field of up to 4000 characters according to the attribute's MaxLength.
    ''' </summary>
    <VSEditor("tblContact", "Tags", MaxLength:=4000)>
    Public ReadOnly Property VenueID_Tags As String
        Get
            ' Design mode shows a literal sample text instead of reading the contact.
            If Bootstrapper.IsDesignMode Then Return "(Tags Value)"
            ' No coalescing is applied, so a missing contact yields Nothing rather than an empty
            ' string. Callers that concatenate or measure the text must allow for that.
            Return VenueID_ContactLK?.Tags
        End Get
    End Property
    Public ReadOnly Property VenueID_Tags_Label As String
        Get
            Dim result = ""
            If Not Me.UserGetLabelDsc(NameOf(Me.VenueID_Tags), result) Then
                ' Translated "Tags" label, used only when the hook declines.
                Return XperiosLanguage.GetLanguageString("Tags", "Tags")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property VenueID_Tags_Visible As Boolean
        Get
            ' Tags visibility: explicit hook answer first, then the Read-mode emptiness rule.
            Select Case Me.UserCodeCheckVisibility(NameOf(Me.VenueID_Tags))
                Case Enums.CheckVisibilityEnum.Hide
                    Return False
                Case Enums.CheckVisibilityEnum.Show
                    Return True
                Case Enums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.CrudMode.Read Then
                        ' Visual Basic's = on strings treats Nothing as equal to "". A missing
                        ' contact, a null Tags value and an empty Tags value are all hidden in
                        ' Read mode, while "x" is shown.
                        If Me.VenueID_Tags = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            ' An unrecognised hook result hides the field.
            Return False
        End Get
    End Property

#End Region


#Region "Field- VenueID.Archive-VenueID (tblContact-Archive)"

    ''' <summary>
    ''' The label and visibility for Archive are keyed by the literal text "VenueID_Archive" instead
    ''' of NameOf, because no property of that name appears here. The literal must keep matching
    ''' whatever key the user-code hooks compare against.
    ''' </summary>
    Public ReadOnly Property VenueID_Archive_Label As String
        Get
            Dim result = ""
            If Not Me.UserGetLabelDsc("VenueID_Archive", result) Then
                ' Translated "Archive" label used when the hook gives none.
                Return XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property VenueID_Archive_Visible As Boolean
        Get
            ' The hook is asked with the literal key. Anything other than Hide, Show or
            ' Notspecified falls to the final Return False.
            Select Case Me.UserCodeCheckVisibility("VenueID_Archive")
                Case Enums.CheckVisibilityEnum.Hide
                    Return False
                Case Enums.CheckVisibilityEnum.Show
                    Return True
                Case Enums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.CrudMode.Read Then
                        ' With no value to test, Notspecified shows the field in every mode.
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

#End Region


#Region "Field- VenueID.AnonymisedDate-VenueID (tblContact-AnonymisedDate)"
    ''' <summary>
    ''' Nullable date from the venue contact. HasValue distinguishes "never anonymised" from an
    ''' actual date.
    ''' </summary>
    <VSEditor("tblContact", "AnonymisedDate")>
    Public ReadOnly Property VenueID_AnonymisedDate As Nullable(Of DateTime)
        Get
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            ' The null-conditional already yields a Nullable(Of DateTime), so a missing contact
            ' simply produces a value with HasValue False, with no coalescing needed.
            Return VenueID_ContactLK?.AnonymisedDate
        End Get
    End Property
    ''' <summary>
    ''' Returns the hook's text when available. Otherwise it returns a short culture-aware date, or
    ''' an empty string when there is no date.
    ''' </summary>
    Public ReadOnly Property VenueID_AnonymisedDate_Formatted As String
        Get
            Dim result = ""
            ' When the hook returns True, its text in result is returned by the final line
            ' unchanged.
            If Not Me.UserGetFormattedValue(NameOf(Me.VenueID_AnonymisedDate), result) Then
                ' Without this check a missing date would be passed to String.Format as a null,
                ' rendering as empty text. The explicit test makes the empty result deliberate.
                If VenueID_AnonymisedDate.HasValue Then
                    ' Boxing a Nullable that has a value boxes the plain DateTime, so the
                    ' dd-MMM-yy pattern applies. It gives a two-digit day, the month abbreviation
                    ' of the current UI culture (not the current culture used by the numeric
                    ' fields) and a two-digit year.
                    Return String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", VenueID_AnonymisedDate)
                End If
            End If
            ' Reached with result still "" when the hook declined and HasValue is False. Reached
            ' with the hook's text when the hook answered.
            Return result
        End Get
    End Property
    Public ReadOnly Property VenueID_AnonymisedDate_Label As String
        Get
            Dim result = ""
            If Not Me.UserGetLabelDsc(NameOf(Me.VenueID_AnonymisedDate), result) Then
                ' The fallback label inserts a space that the key lacks. Only the key
                ' "AnonymisedDate" must exist in the translation tables.
                Return XperiosLanguage.GetLanguageString("AnonymisedDate", "Anonymised Date")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property VenueID_AnonymisedDate_Visible As Boolean
        Get
            ' AnonymisedDate visibility: hook first, then hidden in Read mode when no date is
            ' stored.
            Select Case Me.UserCodeCheckVisibility(NameOf(Me.VenueID_AnonymisedDate))
                Case Enums.CheckVisibilityEnum.Hide
                    Return False
                Case Enums.CheckVisibilityEnum.Show
                    Return True
                Case Enums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.CrudMode.Read Then
                        ' Is Nothing on a Nullable(Of DateTime) tests HasValue. A contact with no
                        ' anonymisation date, or no contact at all, hides the field in Read mode.
                        If Me.VenueID_AnonymisedDate Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            ' Unrecognised hook results hide the field.
            Return False
        End Get
    End Property

#End Region


#Region "Field- VenueID.UserArchive-VenueID (tblContact-UserArchive)"
    ''' <summary>
    ''' Unlike the tblContact-mapped fields above, this attribute passes an empty table name
    ''' alongside the column name.
    ''' </summary>
    <VSEditor("", "UserArchive")>
    Public ReadOnly Property VenueID_UserArchive As Boolean
        Get
            ' Design mode returns False early.
            If Bootstrapper.IsDesignMode Then Return False
            ' The coalesce turns a missing contact into False, so the checkbox always has a
            ' definite state.
            Return If(VenueID_ContactLK?.UserArchive, False)
        End Get
    End Property
    Public ReadOnly Property VenueID_UserArchive_Label As String
        Get
            Dim result = ""
            If Not Me.UserGetLabelDsc(NameOf(Me.VenueID_UserArchive), result) Then
                ' Translated "UserArchive" label with the spaced English text as the second
                ' argument.
                Return XperiosLanguage.GetLanguageString("UserArchive", "User Archive")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Boolean field: Notspecified shows it in every mode, because False is a real value rather
    ''' than an empty one.
    ''' </summary>
    Public ReadOnly Property VenueID_UserArchive_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(Me.VenueID_UserArchive))
                Case Enums.CheckVisibilityEnum.Hide
                    Return False
                Case Enums.CheckVisibilityEnum.Show
                    Return True
                Case Enums.CheckVisibilityEnum.Notspecified
                    ' Both ViewMode branches return True. Only a Hide from the hook or an
                    ' unrecognised result hides the field.
                    If Me.ViewMode = TortenixCoreEnums.CrudMode.Read Then
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

#End Region


#Region "Field- VenueID.DebtorArchive-VenueID (tblContact-DebtorArchive)"
    ''' <summary>
    ''' Debtor archive flag of the venue contact, with the same empty-table attribute and False
    ''' default as UserArchive.
    ''' </summary>
    <VSEditor("", "DebtorArchive")>
    Public ReadOnly Property VenueID_DebtorArchive As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            ' A missing contact reads as False through the coalesce.
            Return If(VenueID_ContactLK?.DebtorArchive, False)
        End Get
    End Property
    Public ReadOnly Property VenueID_DebtorArchive_Label As String
        Get
            Dim result = ""
            If Not Me.UserGetLabelDsc(NameOf(Me.VenueID_DebtorArchive), result) Then
                Return XperiosLanguage.GetLanguageString("DebtorArchive", "Debtor Archive")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property VenueID_DebtorArchive_Visible As Boolean
        Get
            ' Visible unless the hook returns Hide or a value outside the three handled cases.
            Select Case Me.UserCodeCheckVisibility(NameOf(Me.VenueID_DebtorArchive))
                Case Enums.CheckVisibilityEnum.Hide
                    Return False
                Case Enums.CheckVisibilityEnum.Show
                    Return True
                Case Enums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.CrudMode.Read Then
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

#End Region


#Region "Field- VenueID.SchoolArchive-VenueID (tblContact-SchoolArchive)"
    ''' <summary>
    ''' School archive flag of the venue contact. It follows the Boolean pattern: design-mode False,
    ''' coalesced False, label from hook or translation.
    ''' </summary>
    <VSEditor("", "SchoolArchive")>
    Public ReadOnly Property VenueID_SchoolArchive As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            ' If() supplies False when VenueID_ContactLK is Nothing.
            Return If(VenueID_ContactLK?.SchoolArchive, False)
        End Get
    End Property
    Public ReadOnly Property VenueID_SchoolArchive_Label As String
        Get
            Dim result = ""
            If Not Me.UserGetLabelDsc(NameOf(Me.VenueID_SchoolArchive), result) Then
                Return XperiosLanguage.GetLanguageString("SchoolArchive", "School Archive")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property VenueID_SchoolArchive_Visible As Boolean
        Get
            ' Notspecified makes the field visible in all modes. Only Hide or an unknown result
            ' hides it.
            Select Case Me.UserCodeCheckVisibility(NameOf(Me.VenueID_SchoolArchive))
                Case Enums.CheckVisibilityEnum.Hide
                    Return False
                Case Enums.CheckVisibilityEnum.Show
                    Return True
                Case Enums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.CrudMode.Read Then
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

#End Region


#Region "Field- VenueID.CentreArchive-VenueID (tblContact-CentreArchive)"
    ''' <summary>
    ''' Centre archive flag, read from the same contact lookup as the other archive flags.
    ''' </summary>
    <VSEditor("", "CentreArchive")>
    Public ReadOnly Property VenueID_CentreArchive As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            ' Coalesces a missing contact to False.
            Return If(VenueID_ContactLK?.CentreArchive, False)
        End Get
    End Property
    Public ReadOnly Property VenueID_CentreArchive_Label As String
        Get
            Dim result = ""
            If Not Me.UserGetLabelDsc(NameOf(Me.VenueID_CentreArchive), result) Then
                Return XperiosLanguage.GetLanguageString("CentreArchive", "Centre Archive")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property VenueID_CentreArchive_Visible As Boolean
        Get
            ' Same visibility outcome as the other Boolean fields: shown unless the hook says
            ' otherwise.
            Select Case Me.UserCodeCheckVisibility(NameOf(Me.VenueID_CentreArchive))
                Case Enums.CheckVisibilityEnum.Hide
                    Return False
                Case Enums.CheckVisibilityEnum.Show
                    Return True
                Case Enums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.CrudMode.Read Then
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

#End Region


#Region "Field- VenueID.TeacherArchive-VenueID (tblContact-TeacherArchive)"
    ''' <summary>
    ''' Teacher archive flag of the venue contact.
    ''' </summary>
    <VSEditor("", "TeacherArchive")>
    Public ReadOnly Property VenueID_TeacherArchive As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            ' False when there is no contact, through the coalesce.
            Return If(VenueID_ContactLK?.TeacherArchive, False)
        End Get
    End Property
    Public ReadOnly Property VenueID_TeacherArchive_Label As String
        Get
            Dim result = ""
            If Not Me.UserGetLabelDsc(NameOf(Me.VenueID_TeacherArchive), result) Then
                Return XperiosLanguage.GetLanguageString("TeacherArchive", "Teacher Archive")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property VenueID_TeacherArchive_Visible As Boolean
        Get
            ' The hook key is "VenueID_TeacherArchive" by NameOf. Hide or an unrecognised value
            ' hides the field, and everything else shows it.
            Select Case Me.UserCodeCheckVisibility(NameOf(Me.VenueID_TeacherArchive))
                Case Enums.CheckVisibilityEnum.Hide
                    Return False
                Case Enums.CheckVisibilityEnum.Show
                    Return True
                Case Enums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.CrudMode.Read Then
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

#End Region


#Region "Field- VenueID.BookerArchive-VenueID (tblContact-BookerArchive)"
    ''' <summary>
    ''' Booker archive flag of the venue contact.
    ''' </summary>
    <VSEditor("", "BookerArchive")>
    Public ReadOnly Property VenueID_BookerArchive As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            ' A missing contact reads as False.
            Return If(VenueID_ContactLK?.BookerArchive, False)
        End Get
    End Property
    Public ReadOnly Property VenueID_BookerArchive_Label As String
        Get
            Dim result = ""
            If Not Me.UserGetLabelDsc(NameOf(Me.VenueID_BookerArchive), result) Then
                Return XperiosLanguage.GetLanguageString("BookerArchive", "Booker Archive")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property VenueID_BookerArchive_Visible As Boolean
        Get
            ' Shown in every mode unless the hook returns Hide or an unhandled value.
            Select Case Me.UserCodeCheckVisibility(NameOf(Me.VenueID_BookerArchive))
                Case Enums.CheckVisibilityEnum.Hide
                    Return False
                Case Enums.CheckVisibilityEnum.Show
                    Return True
                Case Enums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.CrudMode.Read Then
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

#End Region


#Region "Field- VenueID.PupilArchive-VenueID (tblContact-PupilArchive)"
    ''' <summary>
    ''' Pupil archive flag of the venue contact.
    ''' </summary>
    <VSEditor("", "PupilArchive")>
    Public ReadOnly Property VenueID_PupilArchive As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            ' The coalesce yields False when VenueID_ContactLK is Nothing.
            Return If(VenueID_ContactLK?.PupilArchive, False)
        End Get
    End Property
    Public ReadOnly Property VenueID_PupilArchive_Label As String
        Get
            Dim result = ""
            If Not Me.UserGetLabelDsc(NameOf(Me.VenueID_PupilArchive), result) Then
                Return XperiosLanguage.GetLanguageString("PupilArchive", "Pupil Archive")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property VenueID_PupilArchive_Visible As Boolean
        Get
            ' Same Boolean visibility rule: the Read/other-mode split makes no difference.
            Select Case Me.UserCodeCheckVisibility(NameOf(Me.VenueID_PupilArchive))
                Case Enums.CheckVisibilityEnum.Hide
                    Return False
                Case Enums.CheckVisibilityEnum.Show
                    Return True
                Case Enums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.CrudMode.Read Then
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

#End Region


#Region "Field- VenueID.RepairerArchive-VenueID (tblContact-RepairerArchive)"
    ''' <summary>
    ''' Repairer archive flag of the venue contact.
    ''' </summary>
    <VSEditor("", "RepairerArchive")>
    Public ReadOnly Property VenueID_RepairerArchive As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            ' False when no contact is loaded.
            Return If(VenueID_ContactLK?.RepairerArchive, False)
        End Get
    End Property
    Public ReadOnly Property VenueID_RepairerArchive_Label As String
        Get
            Dim result = ""
            If Not Me.UserGetLabelDsc(NameOf(Me.VenueID_RepairerArchive), result) Then
                Return XperiosLanguage.GetLanguageString("RepairerArchive", "Repairer Archive")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property VenueID_RepairerArchive_Visible As Boolean
        Get
            ' Visible unless the hook answers Hide or returns something outside the handled cases.
            Select Case Me.UserCodeCheckVisibility(NameOf(Me.VenueID_RepairerArchive))
                Case Enums.CheckVisibilityEnum.Hide
                    Return False
                Case Enums.CheckVisibilityEnum.Show
                    Return True
                Case Enums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.CrudMode.Read Then
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

#End Region


#Region "Field- VenueID.CustomerArchive-VenueID (tblContact-CustomerArchive)"
    ''' <summary>
    ''' Customer archive flag of the venue contact.
    ''' </summary>
    <VSEditor("", "CustomerArchive")>
    Public ReadOnly Property VenueID_CustomerArchive As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            ' A missing contact gives False through If().
            Return If(VenueID_ContactLK?.CustomerArchive, False)
        End Get
    End Property
    Public ReadOnly Property VenueID_CustomerArchive_Label As String
        Get
            Dim result = ""
            If Not Me.UserGetLabelDsc(NameOf(Me.VenueID_CustomerArchive), result) Then
                Return XperiosLanguage.GetLanguageString("CustomerArchive", "Customer Archive")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property VenueID_CustomerArchive_Visible As Boolean
        Get
            ' Keyed by NameOf, so a rename of VenueID_CustomerArchive changes the key the hook
            ' receives.
            Select Case Me.UserCodeCheckVisibility(NameOf(Me.VenueID_CustomerArchive))
                Case Enums.CheckVisibilityEnum.Hide
                    Return False
                Case Enums.CheckVisibilityEnum.Show
                    Return True
                Case Enums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.CrudMode.Read Then
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

#End Region


#Region "Field- VenueID.AccountNo-VenueID (tblContact-AccountNo)"
    ''' <summary>
    ''' Account number text of the venue contact, limited to 30 characters by the attribute's
    ''' MaxLength.
    ''' </summary>
    <VSEditor("", "AccountNo", MaxLength:=30)>
    Public ReadOnly Property VenueID_AccountNo As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(AccountNo Value)"
            ' Returns Nothing when no contact is loaded, because no default is supplied for
            ' strings.
            Return VenueID_ContactLK?.AccountNo
        End Get
    End Property
    Public ReadOnly Property VenueID_AccountNo_Label As String
        Get
            Dim result = ""
            If Not Me.UserGetLabelDsc(NameOf(Me.VenueID_AccountNo), result) Then
                ' The key "AccountNo" is also used by Debtor_AccountNo_Label, so both labels share
                ' one translation unless the hook answers differently per property name.
                Return XperiosLanguage.GetLanguageString("AccountNo", "Account No")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property VenueID_AccountNo_Visible As Boolean
        Get
            ' The hook receives "VenueID_AccountNo", which lets it treat the venue's account
            ' number separately from the debtor's.
            Select Case Me.UserCodeCheckVisibility(NameOf(Me.VenueID_AccountNo))
                Case Enums.CheckVisibilityEnum.Hide
                    Return False
                Case Enums.CheckVisibilityEnum.Show
                    Return True
                Case Enums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.CrudMode.Read Then
                        ' Nothing and "" compare equal here, so an absent or blank account number
                        ' is hidden in Read mode.
                        If Me.VenueID_AccountNo = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

#End Region


#Region "Field- VenueID.CustomerNo-VenueID (tblContact-CustomerNo)"
    ''' <summary>
    ''' Integer customer number of the venue contact.
    ''' </summary>
    <VSEditor("", "CustomerNo")>
    Public ReadOnly Property VenueID_CustomerNo As Integer
        Get
            ' Design mode returns 1 without reading the contact.
            If Bootstrapper.IsDesignMode Then Return 1
            ' The coalesce returns 0 when the contact is missing. A caller cannot tell that apart
            ' from a stored 0.
            Return If(VenueID_ContactLK?.CustomerNo, 0)
        End Get
    End Property
    Public ReadOnly Property VenueID_CustomerNo_Label As String
        Get
            Dim result = ""
            If Not Me.UserGetLabelDsc(NameOf(Me.VenueID_CustomerNo), result) Then
                Return XperiosLanguage.GetLanguageString("CustomerNo", "Customer No")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' CustomerNo visibility: hook first, then the Read-mode emptiness rule.
    ''' </summary>
    Public ReadOnly Property VenueID_CustomerNo_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(Me.VenueID_CustomerNo))
                Case Enums.CheckVisibilityEnum.Hide
                    Return False
                Case Enums.CheckVisibilityEnum.Show
                    Return True
                Case Enums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.CrudMode.Read Then
                        ' Nothing converts to 0 for an Integer. Customer number 0, or no contact,
                        ' hides the field in Read mode, while 42 is shown.
                        If Me.VenueID_CustomerNo = Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

#End Region


#Region "Field- VenueID.SchoolArea-VenueID (tblSchool-SchoolArea)"
    ''' <summary>
    ''' Nullable Guid read from the venue contact lookup, even though the attribute names tblSchool
    ''' as its table.
    ''' </summary>
    <VSEditor("tblSchool", "SchoolArea")>
    Public ReadOnly Property VenueID_SchoolArea As Nullable(Of Guid)
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' A missing contact gives a Nullable with no value rather than an exception.
            Return VenueID_ContactLK?.SchoolArea
        End Get
    End Property
    Public ReadOnly Property VenueID_SchoolArea_Label As String
        Get
            Dim result = ""
            If Not Me.UserGetLabelDsc(NameOf(Me.VenueID_SchoolArea), result) Then
                Return XperiosLanguage.GetLanguageString("SchoolArea", "School Area")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property VenueID_SchoolArea_Visible As Boolean
        Get
            ' SchoolArea visibility: the hook decides first, then Read mode hides an absent value.
            Select Case Me.UserCodeCheckVisibility(NameOf(Me.VenueID_SchoolArea))
                Case Enums.CheckVisibilityEnum.Hide
                    Return False
                Case Enums.CheckVisibilityEnum.Show
                    Return True
                Case Enums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.CrudMode.Read Then
                        ' True when no GUID is stored or the contact lookup is Nothing.
                        If Me.VenueID_SchoolArea Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

#End Region


#Region "Field- VenueID.CentreArea-VenueID (tblSchool-CentreArea)"
    ''' <summary>
    ''' Centre area reference from the venue contact, following the same nullable-GUID pattern as
    ''' SchoolArea.
    ''' </summary>
    <VSEditor("tblSchool", "CentreArea")>
    Public ReadOnly Property VenueID_CentreArea As Nullable(Of Guid)
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' No value when the contact is missing.
            Return VenueID_ContactLK?.CentreArea
        End Get
    End Property
    Public ReadOnly Property VenueID_CentreArea_Label As String
        Get
            Dim result = ""
            If Not Me.UserGetLabelDsc(NameOf(Me.VenueID_CentreArea), result) Then
                Return XperiosLanguage.GetLanguageString("CentreArea", "Centre Area")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property VenueID_CentreArea_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(Me.VenueID_CentreArea))
                Case Enums.CheckVisibilityEnum.Hide
                    Return False
                Case Enums.CheckVisibilityEnum.Show
                    Return True
                Case Enums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.CrudMode.Read Then
                        ' Read mode hides the field only when the Nullable has no value. Any
                        ' stored GUID is shown.
                        If Me.VenueID_CentreArea Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

#End Region


#Region "Field- VenueID.TeacherArea-VenueID (tblSchool-TeacherArea)"
    ''' <summary>
    ''' Teacher area reference from the venue contact. It uses the same nullable-GUID pattern and
    ''' the same tblSchool attribute table.
    ''' </summary>
    <VSEditor("tblSchool", "TeacherArea")>
    Public ReadOnly Property VenueID_TeacherArea As Nullable(Of Guid)
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Yields a Nullable without a value when VenueID_ContactLK is Nothing.
            Return VenueID_ContactLK?.TeacherArea
        End Get
    End Property
    Public ReadOnly Property VenueID_TeacherArea_Label As String
        Get
            Dim result = ""
            If Not Me.UserGetLabelDsc(NameOf(Me.VenueID_TeacherArea), result) Then
                Return XperiosLanguage.GetLanguageString("TeacherArea", "Teacher Area")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property VenueID_TeacherArea_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(Me.VenueID_TeacherArea))
                Case Enums.CheckVisibilityEnum.Hide
                    Return False
                Case Enums.CheckVisibilityEnum.Show
                    Return True
                Case Enums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.CrudMode.Read Then
                        ' Hidden in Read mode only when no GUID is present.
                        If Me.VenueID_TeacherArea Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

#End Region


#Region "Field- VenueID.SchoolName-VenueID (SchoolName)"
    ''' <summary>
    ''' School name text, up to 100 characters by MaxLength. The attribute's table argument is
    ''' empty.
    ''' </summary>
    <VSEditor("", "SchoolName", MaxLength:=100)>
    Public ReadOnly Property VenueID_SchoolName As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(SchoolName Value)"
            ' Nothing when there is no contact lookup.
            Return VenueID_ContactLK?.SchoolName
        End Get
    End Property
    Public ReadOnly Property VenueID_SchoolName_Label As String
        Get
            Dim result = ""
            If Not Me.UserGetLabelDsc(NameOf(Me.VenueID_SchoolName), result) Then
                Return XperiosLanguage.GetLanguageString("SchoolName", "School Name")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property VenueID_SchoolName_Visible As Boolean
        Get
            ' SchoolName visibility: the hook's answer first, then the Read-mode blank test.
            Select Case Me.UserCodeCheckVisibility(NameOf(Me.VenueID_SchoolName))
                Case Enums.CheckVisibilityEnum.Hide
                    Return False
                Case Enums.CheckVisibilityEnum.Show
                    Return True
                Case Enums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.CrudMode.Read Then
                        ' Treats Nothing and "" alike, so a missing or blank school name is hidden
                        ' in Read mode.
                        If Me.VenueID_SchoolName = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

#End Region


#Region "Field- Debtor.AccountNo-Debtor (tblDebtor-AccountNo)"
    ''' <summary>
    ''' The only field here read from the debtor lookup rather than the venue contact. It maps to
    ''' the AccountNo column of tblDebtor.
    ''' </summary>
    <VSEditor("tblDebtor", "AccountNo", MaxLength:=30)>
    Public ReadOnly Property Debtor_AccountNo As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(AccountNo Value)"
            ' Uses Debtor_DebtorLK, so it is Nothing whenever no debtor is loaded, independent of
            ' the venue contact.
            Return Debtor_DebtorLK?.AccountNo
        End Get
    End Property
    Public ReadOnly Property Debtor_AccountNo_Label As String
        Get
            Dim result = ""
            If Not Me.UserGetLabelDsc(NameOf(Me.Debtor_AccountNo), result) Then
                ' Shares the "AccountNo" translation key with the venue account number, so both
                ' fall back to the same label text.
                Return XperiosLanguage.GetLanguageString("AccountNo", "Account No")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property Debtor_AccountNo_Visible As Boolean
        Get
            ' The key "Debtor_AccountNo" keeps this hook decision separate from the one for
            ' VenueID_AccountNo.
            Select Case Me.UserCodeCheckVisibility(NameOf(Me.Debtor_AccountNo))
                Case Enums.CheckVisibilityEnum.Hide
                    Return False
                Case Enums.CheckVisibilityEnum.Show
                    Return True
                Case Enums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.CrudMode.Read Then
                        ' Missing debtor, null account number or empty text all hide the field in
                        ' Read mode.
                        If Me.Debtor_AccountNo = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            ' An unrecognised hook result hides the field.
            Return False
        End Get
    End Property

#End Region


#End Region
#End Region
End Class
