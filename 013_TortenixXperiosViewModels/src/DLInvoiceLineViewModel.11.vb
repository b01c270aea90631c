' Exposes fields of the pupil linked to this invoice line as read-only properties, each paired
' with a display label and a visibility flag that the view can bind to. Every value getter reads
' PupilID_PupilLK again on each call, so nothing is cached. When no pupil is linked it returns
' Nothing, or False for Boolean fields. In design mode it returns fixed literal values instead.
' Label getters try UserGetLabelDsc first and fall back to XperiosLanguage. Visibility getters try
' UserCodeCheckVisibility first and otherwise apply a view-mode default that, in list mode, calls
' the matching value getter.
Imports Tortenix.Xperios.Core

Partial Public Class DLInvoiceLineViewModel
    Inherits ContactLedgerViewModel

    ''' <summary>
    ''' Decides whether the ethnic group field is shown. Every _Visible property below uses the same
    ''' rule: an explicit Hide or Show from UserCodeCheckVisibility wins, only Notspecified falls
    ''' through to the view-mode default, and any other result hides the field.
    ''' </summary>
    Public ReadOnly Property PupilID_EthnicGroup_Visible As Boolean
        Get
            ' The visibility result is fetched once per read and is not cached, so a binding that
            ' re-reads this property picks up any change in the answer UserCodeCheckVisibility
            ' gives.
            Select Case UserCodeCheckVisibility("PupilID_EthnicGroup")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixViewModel.ViewModeEnum.List Then
                        ' In list mode a row whose ethnic group has no value gets a hidden cell,
                        ' so empty values do not clutter the grid.
                        If Not PupilID_EthnicGroup.HasValue Then Return False
                        Return True
                    Else
                        ' Outside list mode the field is shown even when it has no value.
                        Return True
                    End If
                ' Any visibility result other than the three handled above hides the field, so an
                ' unhandled enum value can never make a field appear.
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Date of birth taken from the linked pupil lookup. It is nullable so that "no pupil" and "no
    ''' date" can both be reported as Nothing.
    ''' </summary>
    <VSEditor("tblPupil", "DOB")> ReadOnly Property PupilID_DOB As Date?
        Get
            ' Design mode short-circuits before the lookup is touched. CDate parses this literal
            ' using the current culture.
            If Bootstrapper.IsDesignMode = True Then Return CDate("01-Jan-2000")
            ' The lookup is read once into a local, so the Nothing test and the member read use
            ' the same instance within one call. The next call reads PupilID_PupilLK again.
            Dim intID As LKPupilViewModel = PupilID_PupilLK
            If intID Is Nothing Then
                ' An unlinked pupil gives Nothing. PupilID_DOB_Formatted and PupilID_DOB_Visible
                ' both treat that the same as a pupil with no date.
                Return Nothing
            Else
                Return intID.DOB
            End If
        End Get
    End Property

    ''' <summary>
    ''' Text form of the date of birth for display. A per-user formatted value takes priority over
    ''' the built-in date pattern.
    ''' </summary>
    ReadOnly Property PupilID_DOB_Formatted As String
        Get
            ' The empty initial value is what is returned when there is neither an override nor a
            ' date.
            Dim strResult As String = ""

            ' When UserGetFormattedValue returns True, strResult is returned exactly as that call
            ' left it and no formatting happens here.
            If UserGetFormattedValue("PupilID_DOB", strResult) = False Then
                If PupilID_DOB.HasValue = True Then
                    ' The date is formatted with the UI culture, not CurrentCulture. For example,
                    ' 5 March 2021 under an English UI culture gives "05-Mar-21", while other
                    ' cultures use their own month abbreviation. The nullable is boxed as its
                    ' underlying Date, so the pattern applies to it.
                    strResult = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", PupilID_DOB)
                End If
            End If

            ' The result is never Nothing. A missing date without an override yields an empty
            ' string.
            Return strResult
        End Get
    End Property

    ''' <summary>
    ''' Caption for the date-of-birth field. A per-user label overrides the translated default.
    ''' </summary>
    ReadOnly Property PupilID_DOB_Label As String
        Get
            Dim strResult As String = ""
            ' If UserGetLabelDsc returns True, its text in strResult is used as is, even when that
            ' text is empty. The translated label is only fetched on False.
            If UserGetLabelDsc("PupilID_DOB", strResult) = False Then
                ' The language lookup is keyed by "DOB", and the second argument gives the English
                ' text paired with that key.
                strResult = XperiosLanguage.GetLanguageString("DOB", "DOB")
            End If
            Return strResult
        End Get
    End Property

    ''' <summary>
    ''' Same visibility rule as the ethnic group field, applied to the date of birth.
    ''' </summary>
    Public ReadOnly Property PupilID_DOB_Visible As Boolean
        Get
            ' "PupilID_DOB" is also the key used by the label and formatted-value lookups, so
            ' renaming it in one place but not the others separates this field's customisations.
            Select Case UserCodeCheckVisibility("PupilID_DOB")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixViewModel.ViewModeEnum.List Then
                        ' This evaluates PupilID_DOB, so each list-row visibility check also reads
                        ' the pupil lookup. A row with no linked pupil hides the cell, just like a
                        ' pupil with no date.
                        If PupilID_DOB.HasValue = False Then Return False
                        Return True
                    Else
                        ' Detail and edit modes show the date-of-birth field whether or not a date
                        ' is present.
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Gender of the linked pupil as a nullable Guid. The getter returns the raw identifier and
    ''' resolves no description.
    ''' </summary>
    <VSEditor("tblPupil", "Gender")> ReadOnly Property PupilID_Gender As Guid?
        Get
            ' Design mode returns a fixed Guid parsed from a literal instead of reading the
            ' lookup.
            If Bootstrapper.IsDesignMode = True Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim intID As LKPupilViewModel = PupilID_PupilLK
            If intID Is Nothing Then
                ' Returning Nothing for an unlinked pupil makes PupilID_Gender_Visible hide the
                ' cell in list mode.
                Return Nothing
            Else
                Return intID.Gender
            End If
        End Get
    End Property

    ''' <summary>
    ''' Caption for the gender field, keyed "Gender" in both the override and the language lookups.
    ''' </summary>
    ReadOnly Property PupilID_Gender_Label As String
        Get
            Dim strResult As String = ""
            If UserGetLabelDsc("PupilID_Gender", strResult) = False Then
                strResult = XperiosLanguage.GetLanguageString("Gender", "Gender")
            End If
            Return strResult
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the gender field, following the Hide/Show/Notspecified rule described on the
    ''' ethnic group property.
    ''' </summary>
    Public ReadOnly Property PupilID_Gender_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_Gender")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixViewModel.ViewModeEnum.List Then
                        ' HasValue is False both for an unlinked pupil and for a pupil with no
                        ' gender recorded, and in either case the list cell is hidden.
                        If PupilID_Gender.HasValue = False Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' First name of the linked pupil. The MaxLength in the attribute is metadata only, and this
    ''' getter neither checks nor truncates the length.
    ''' </summary>
    <VSEditor("tblContact", "FirstName", MaxLength:=30)> ReadOnly Property PupilID_FirstName As String
        Get
            ' In design mode this returns fixed literal text, so a designer can render the field
            ' without data.
            If Bootstrapper.IsDesignMode = True Then Return "(FirstName Value)"
            Dim intID As LKPupilViewModel = PupilID_PupilLK
            If intID Is Nothing Then
                ' An unlinked pupil gives Nothing rather than an empty string. VB string equality
                ' still treats it as empty in the visibility check.
                Return Nothing
            Else
                Return intID.FirstName
            End If
        End Get
    End Property

    ''' <summary>
    ''' Caption for the first-name field. The fallback English text "First Name" is used only when
    ''' neither an override nor a translation supplies one.
    ''' </summary>
    ReadOnly Property PupilID_FirstName_Label As String
        Get
            Dim strResult As String = ""
            If UserGetLabelDsc("PupilID_FirstName", strResult) = False Then
                strResult = XperiosLanguage.GetLanguageString("FirstName", "First Name")
            End If
            Return strResult
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the first-name field, following the shared Hide/Show/Notspecified rule.
    ''' </summary>
    Public ReadOnly Property PupilID_FirstName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_FirstName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixViewModel.ViewModeEnum.List Then
                        ' VB's = operator treats Nothing and "" as equal for strings, so both an
                        ' unlinked pupil and a blank name hide the list cell. Whitespace-only text
                        ' such as " " counts as a value and stays visible.
                        If PupilID_FirstName = "" Then Return False
                        Return True
                    Else
                        ' Non-list views show the first-name field even when it is empty.
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' First address line of the linked pupil, returned exactly as the lookup holds it, with no
    ''' trimming or length check.
    ''' </summary>
    <VSEditor("tblContact", "AddressLine1", MaxLength:=50)> ReadOnly Property PupilID_AddressLine1 As String
        Get
            If Bootstrapper.IsDesignMode = True Then Return "(AddressLine1 Value)"
            Dim intID As LKPupilViewModel = PupilID_PupilLK
            If intID Is Nothing Then
                ' Nothing for an unlinked pupil, which list-mode visibility treats the same as a
                ' blank line.
                Return Nothing
            Else
                Return intID.AddressLine1
            End If
        End Get
    End Property

    ''' <summary>
    ''' Caption for the first address line, looked up under "PupilID_AddressLine1" before falling
    ''' back to the translated "AddressLine1" entry.
    ''' </summary>
    ReadOnly Property PupilID_AddressLine1_Label As String
        Get
            Dim strResult As String = ""
            If UserGetLabelDsc("PupilID_AddressLine1", strResult) = False Then
                strResult = XperiosLanguage.GetLanguageString("AddressLine1", "Address Line 1")
            End If
            Return strResult
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the first address line, following the shared rule.
    ''' </summary>
    Public ReadOnly Property PupilID_AddressLine1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_AddressLine1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixViewModel.ViewModeEnum.List Then
                        ' A missing pupil or an empty line hides the cell in list mode, because
                        ' Nothing = "" is True for VB strings.
                        If PupilID_AddressLine1 = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Second address line of the linked pupil. It follows the same null handling as the first
    ''' line.
    ''' </summary>
    <VSEditor("tblContact", "AddressLine2", MaxLength:=50)> ReadOnly Property PupilID_AddressLine2 As String
        Get
            If Bootstrapper.IsDesignMode = True Then Return "(AddressLine2 Value)"
            Dim intID As LKPupilViewModel = PupilID_PupilLK
            If intID Is Nothing Then
                ' An unlinked pupil yields Nothing here too.
                Return Nothing
            Else
                Return intID.AddressLine2
            End If
        End Get
    End Property

    ''' <summary>
    ''' Caption for the second address line. Its override key and language key differ only by the
    ''' "PupilID_" prefix.
    ''' </summary>
    ReadOnly Property PupilID_AddressLine2_Label As String
        Get
            Dim strResult As String = ""
            If UserGetLabelDsc("PupilID_AddressLine2", strResult) = False Then
                strResult = XperiosLanguage.GetLanguageString("AddressLine2", "Address Line 2")
            End If
            Return strResult
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the second address line, following the shared rule.
    ''' </summary>
    Public ReadOnly Property PupilID_AddressLine2_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_AddressLine2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixViewModel.ViewModeEnum.List Then
                        ' In list mode the second line is often blank, so this test hides those
                        ' cells. Other modes still show the field.
                        If PupilID_AddressLine2 = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Town of the linked pupil, read from the lookup on each call.
    ''' </summary>
    <VSEditor("tblContact", "Town", MaxLength:=50)> ReadOnly Property PupilID_Town As String
        Get
            If Bootstrapper.IsDesignMode = True Then Return "(Town Value)"
            Dim intID As LKPupilViewModel = PupilID_PupilLK
            If intID Is Nothing Then
                ' Nothing for an unlinked pupil.
                Return Nothing
            Else
                Return intID.Town
            End If
        End Get
    End Property

    ''' <summary>
    ''' Caption for the town field, with the same key used for the override and for the translation.
    ''' </summary>
    ReadOnly Property PupilID_Town_Label As String
        Get
            Dim strResult As String = ""
            If UserGetLabelDsc("PupilID_Town", strResult) = False Then
                strResult = XperiosLanguage.GetLanguageString("Town", "Town")
            End If
            Return strResult
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the town field, following the shared rule.
    ''' </summary>
    Public ReadOnly Property PupilID_Town_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_Town")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixViewModel.ViewModeEnum.List Then
                        ' An empty or missing town hides the list cell.
                        If PupilID_Town = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' County of the linked pupil, returned untrimmed from the lookup.
    ''' </summary>
    <VSEditor("tblContact", "County", MaxLength:=50)> ReadOnly Property PupilID_County As String
        Get
            If Bootstrapper.IsDesignMode = True Then Return "(County Value)"
            Dim intID As LKPupilViewModel = PupilID_PupilLK
            If intID Is Nothing Then
                ' Nothing when no pupil is linked.
                Return Nothing
            Else
                Return intID.County
            End If
        End Get
    End Property

    ''' <summary>
    ''' Caption for the county field, resolved by override first, then by the language table.
    ''' </summary>
    ReadOnly Property PupilID_County_Label As String
        Get
            Dim strResult As String = ""
            If UserGetLabelDsc("PupilID_County", strResult) = False Then
                strResult = XperiosLanguage.GetLanguageString("County", "County")
            End If
            Return strResult
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the county field, following the shared rule.
    ''' </summary>
    Public ReadOnly Property PupilID_County_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_County")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixViewModel.ViewModeEnum.List Then
                        ' In list mode the county cell is shown only when the text is non-empty,
                        ' so Nothing and "" both hide it.
                        If PupilID_County = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Post code of the linked pupil. The getter applies no formatting or validation.
    ''' </summary>
    <VSEditor("tblContact", "PostCode", MaxLength:=10)> ReadOnly Property PupilID_PostCode As String
        Get
            If Bootstrapper.IsDesignMode = True Then Return "(PostCode Value)"
            Dim intID As LKPupilViewModel = PupilID_PupilLK
            If intID Is Nothing Then
                ' An unlinked pupil gives Nothing.
                Return Nothing
            Else
                Return intID.PostCode
            End If
        End Get
    End Property

    ''' <summary>
    ''' Caption for the post code field, with the English fallback "Post Code".
    ''' </summary>
    ReadOnly Property PupilID_PostCode_Label As String
        Get
            Dim strResult As String = ""
            If UserGetLabelDsc("PupilID_PostCode", strResult) = False Then
                strResult = XperiosLanguage.GetLanguageString("PostCode", "Post Code")
            End If
            Return strResult
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the post code field, following the shared rule.
    ''' </summary>
    Public ReadOnly Property PupilID_PostCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_PostCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixViewModel.ViewModeEnum.List Then
                        ' A blank or missing post code hides the cell in list mode only.
                        If PupilID_PostCode = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Country code of the linked pupil. The attribute records a MaxLength of 3, but the getter
    ''' returns whatever the lookup holds without truncating it.
    ''' </summary>
    <VSEditor("tblContact", "CountryCode", MaxLength:=3)> ReadOnly Property PupilID_CountryCode As String
        Get
            If Bootstrapper.IsDesignMode = True Then Return "(CountryCode Value)"
            Dim intID As LKPupilViewModel = PupilID_PupilLK
            If intID Is Nothing Then
                ' Nothing when no pupil is linked.
                Return Nothing
            Else
                Return intID.CountryCode
            End If
        End Get
    End Property

    ''' <summary>
    ''' Caption for the country code field, with the English fallback "Country Code".
    ''' </summary>
    ReadOnly Property PupilID_CountryCode_Label As String
        Get
            Dim strResult As String = ""
            If UserGetLabelDsc("PupilID_CountryCode", strResult) = False Then
                strResult = XperiosLanguage.GetLanguageString("CountryCode", "Country Code")
            End If
            Return strResult
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the country code field, following the shared rule.
    ''' </summary>
    Public ReadOnly Property PupilID_CountryCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_CountryCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixViewModel.ViewModeEnum.List Then
                        ' An empty or missing code hides the list cell.
                        If PupilID_CountryCode = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Email of the linked pupil, returned as stored. The getter does not check the address format.
    ''' </summary>
    <VSEditor("tblContact", "Email", MaxLength:=100)> ReadOnly Property PupilID_Email As String
        Get
            If Bootstrapper.IsDesignMode = True Then Return "(Email Value)"
            Dim intID As LKPupilViewModel = PupilID_PupilLK
            If intID Is Nothing Then
                ' Nothing for an unlinked pupil.
                Return Nothing
            Else
                Return intID.Email
            End If
        End Get
    End Property

    ''' <summary>
    ''' Caption for the email field, keyed "Email" in the language table.
    ''' </summary>
    ReadOnly Property PupilID_Email_Label As String
        Get
            Dim strResult As String = ""
            If UserGetLabelDsc("PupilID_Email", strResult) = False Then
                strResult = XperiosLanguage.GetLanguageString("Email", "Email")
            End If
            Return strResult
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the email field, following the shared rule.
    ''' </summary>
    Public ReadOnly Property PupilID_Email_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_Email")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixViewModel.ViewModeEnum.List Then
                        ' Rows without an email get a hidden cell in list mode. Other modes show
                        ' an empty field.
                        If PupilID_Email = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' First mobile number of the linked pupil, returned as stored text.
    ''' </summary>
    <VSEditor("tblContact", "Mobile1", MaxLength:=20)> ReadOnly Property PupilID_Mobile1 As String
        Get
            If Bootstrapper.IsDesignMode = True Then Return "(Mobile1 Value)"
            Dim intID As LKPupilViewModel = PupilID_PupilLK
            If intID Is Nothing Then
                ' Nothing when no pupil is linked.
                Return Nothing
            Else
                Return intID.Mobile1
            End If
        End Get
    End Property

    ''' <summary>
    ''' Caption for the first mobile number, with the English fallback "Mobile 1".
    ''' </summary>
    ReadOnly Property PupilID_Mobile1_Label As String
        Get
            Dim strResult As String = ""
            If UserGetLabelDsc("PupilID_Mobile1", strResult) = False Then
                strResult = XperiosLanguage.GetLanguageString("Mobile1", "Mobile 1")
            End If
            Return strResult
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the mobile field, following the shared rule.
    ''' </summary>
    Public ReadOnly Property PupilID_Mobile1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_Mobile1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixViewModel.ViewModeEnum.List Then
                        ' A blank or missing number hides the list cell.
                        If PupilID_Mobile1 = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' First landline number of the linked pupil, returned as stored text.
    ''' </summary>
    <VSEditor("tblContact", "LandLine1", MaxLength:=20)> ReadOnly Property PupilID_LandLine1 As String
        Get
            If Bootstrapper.IsDesignMode = True Then Return "(LandLine1 Value)"
            Dim intID As LKPupilViewModel = PupilID_PupilLK
            If intID Is Nothing Then
                ' Nothing when no pupil is linked.
                Return Nothing
            Else
                Return intID.LandLine1
            End If
        End Get
    End Property

    ReadOnly Property PupilID_LandLine1_Label As String
        Get
            Dim strResult As String = ""
            If UserGetLabelDsc("PupilID_LandLine1", strResult) = False Then
                strResult = XperiosLanguage.GetLanguageString("LandLine1", "Land Line 1")
            End If
            Return strResult
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the landline field, following the shared rule.
    ''' </summary>
    Public ReadOnly Property PupilID_LandLine1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_LandLine1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixViewModel.ViewModeEnum.List Then
                        ' A blank or missing number hides the list cell.
                        If PupilID_LandLine1 = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Contact identifier held on the pupil lookup, as a nullable Guid so an unlinked pupil can
    ''' return Nothing.
    ''' </summary>
    <VSEditor("tblContact", "ZendevioContactID")> ReadOnly Property PupilID_ZendevioContactID As Guid?
        Get
            ' Design mode returns a fixed parsed Guid without reading the lookup.
            If Bootstrapper.IsDesignMode = True Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim intID As LKPupilViewModel = PupilID_PupilLK
            If intID Is Nothing Then
                Return Nothing
            Else
                ' The value is passed through unchanged from the lookup.
                Return intID.ZendevioContactID
            End If
        End Get
    End Property

    ''' <summary>
    ''' Caption for the contact identifier field, resolved by override first, then by translation.
    ''' </summary>
    ReadOnly Property PupilID_ZendevioContactID_Label As String
        Get
            Dim strResult As String = ""
            If UserGetLabelDsc("PupilID_ZendevioContactID", strResult) = False Then
                strResult = XperiosLanguage.GetLanguageString("ZendevioContactID", "Zendevio Contact ID")
            End If
            Return strResult
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the contact identifier field, following the shared rule.
    ''' </summary>
    Public ReadOnly Property PupilID_ZendevioContactID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_ZendevioContactID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixViewModel.ViewModeEnum.List Then
                        ' Uses HasValue rather than an empty-string test because the value is a
                        ' nullable Guid. No pupil or no identifier hides the list cell.
                        If PupilID_ZendevioContactID.HasValue = False Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Communication block flag from the linked pupil. Because the type is a plain Boolean, an
    ''' unlinked pupil reports False and cannot be told apart from a pupil whose flag is off.
    ''' </summary>
    <VSEditor("tblContact", "BlockAllCommunication")> ReadOnly Property PupilID_BlockAllCommunication As Boolean
        Get
            ' Design mode also reports False.
            If Bootstrapper.IsDesignMode = True Then Return False
            Dim intID As LKPupilViewModel = PupilID_PupilLK
            If intID Is Nothing Then
                ' Returns False rather than Nothing, since a non-nullable Boolean has no empty
                ' state.
                Return False
            Else
                Return intID.BlockAllCommunication
            End If
        End Get
    End Property

    ''' <summary>
    ''' Caption for the communication block flag, with the English fallback "Block All
    ''' Communication".
    ''' </summary>
    ReadOnly Property PupilID_BlockAllCommunication_Label As String
        Get
            Dim strResult As String = ""
            If UserGetLabelDsc("PupilID_BlockAllCommunication", strResult) = False Then
                strResult = XperiosLanguage.GetLanguageString("BlockAllCommunication", "Block All Communication")
            End If
            Return strResult
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the communication block flag. Unlike the text and Guid fields, it has no
    ''' emptiness test.
    ''' </summary>
    Public ReadOnly Property PupilID_BlockAllCommunication_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_BlockAllCommunication")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' A Boolean is never empty, so when no rule is specified the flag is shown in
                    ' list mode and in every other mode alike. Only a Hide rule or an unhandled
                    ' result removes it.
                    If ViewMode = TortenixViewModel.ViewModeEnum.List Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Caption for the archive field, keyed "PupilID_Archive" for overrides and "Archive" for
    ''' translation.
    ''' </summary>
    ReadOnly Property PupilID_Archive_Label As String
        Get
            Dim strResult As String = ""
            If UserGetLabelDsc("PupilID_Archive", strResult) = False Then
                strResult = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return strResult
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the archive field, with the same Hide/Show handling as every other field here.
    ''' </summary>
    Public ReadOnly Property PupilID_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixViewModel.ViewModeEnum.List Then
                        ' With no rule specified, the archive field is shown in every view mode.
                        ' No value is consulted, so a missing pupil does not hide it.
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Correspondence flag for the second contact, read from the linked pupil. An unlinked pupil or
    ''' design mode gives False.
    ''' </summary>
    <VSEditor("tblPupil", "Contact2IncludeInCorrespondence")> ReadOnly Property PupilID_Contact2IncludeInCorrespondence As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then Return False
            Dim intID As LKPupilViewModel = PupilID_PupilLK
            If intID Is Nothing Then
                ' False rather than Nothing for an unlinked pupil, because the property is a plain
                ' Boolean.
                Return False
            Else
                Return intID.Contact2IncludeInCorrespondence
            End If
        End Get
    End Property

    ''' <summary>
    ''' Caption for the second-contact correspondence flag, with a spaced English fallback.
    ''' </summary>
    ReadOnly Property PupilID_Contact2IncludeInCorrespondence_Label As String
        Get
            Dim strResult As String = ""
            If UserGetLabelDsc("PupilID_Contact2IncludeInCorrespondence", strResult) = False Then
                strResult = XperiosLanguage.GetLanguageString("Contact2IncludeInCorrespondence", "Contact 2 Include In Correspondence")
            End If
            Return strResult
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the correspondence flag, following the shared rule.
    ''' </summary>
    Public ReadOnly Property PupilID_Contact2IncludeInCorrespondence_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_Contact2IncludeInCorrespondence")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixViewModel.ViewModeEnum.List Then
                        ' Being a Boolean, the flag has no empty state, so the default shows it in
                        ' list mode too.
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Mature student flag from the linked pupil. It reports False when no pupil is linked and in
    ''' design mode.
    ''' </summary>
    <VSEditor("tblPupil", "MatureStudent")> ReadOnly Property PupilID_MatureStudent As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then Return False
            Dim intID As LKPupilViewModel = PupilID_PupilLK
            If intID Is Nothing Then
                ' An unlinked pupil reads as False, the same as a pupil with the flag off.
                Return False
            Else
                Return intID.MatureStudent
            End If
        End Get
    End Property

    ''' <summary>
    ''' Caption for the mature student flag, with the English fallback "Mature Student".
    ''' </summary>
    ReadOnly Property PupilID_MatureStudent_Label As String
        Get
            Dim strResult As String = ""
            If UserGetLabelDsc("PupilID_MatureStudent", strResult) = False Then
                strResult = XperiosLanguage.GetLanguageString("MatureStudent", "Mature Student")
            End If
            Return strResult
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the mature student flag, following the shared rule.
    ''' </summary>
    Public ReadOnly Property PupilID_MatureStudent_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_MatureStudent")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixViewModel.ViewModeEnum.List Then
                        ' Shown by default in list mode, because a Boolean has no empty value to
                        ' hide.
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Pronouns text from the linked pupil. MaxLength 30 is attribute metadata, and the getter does
    ''' not enforce it.
    ''' </summary>
    <VSEditor("tblPupil", "Pronouns", MaxLength:=30)> ReadOnly Property PupilID_Pronouns As String
        Get
            If Bootstrapper.IsDesignMode = True Then Return "(Pronouns Value)"
            Dim intID As LKPupilViewModel = PupilID_PupilLK
            If intID Is Nothing Then
                ' Nothing when no pupil is linked.
                Return Nothing
            Else
                Return intID.Pronouns
            End If
        End Get
    End Property

    ''' <summary>
    ''' Caption for the pronouns field, keyed "Pronouns" in both lookups.
    ''' </summary>
    ReadOnly Property PupilID_Pronouns_Label As String
        Get
            Dim strResult As String = ""
            If UserGetLabelDsc("PupilID_Pronouns", strResult) = False Then
                strResult = XperiosLanguage.GetLanguageString("Pronouns", "Pronouns")
            End If
            Return strResult
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the pronouns field, following the shared rule.
    ''' </summary>
    Public ReadOnly Property PupilID_Pronouns_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_Pronouns")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixViewModel.ViewModeEnum.List Then
                        ' In list mode an unset or missing value hides the cell. A value of " "
                        ' would still show.
                        If PupilID_Pronouns = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Self-identified gender text from the linked pupil, separate from the Guid-valued
    ''' PupilID_Gender.
    ''' </summary>
    <VSEditor("tblPupil", "GenderSelfIdentify", MaxLength:=30)> ReadOnly Property PupilID_GenderSelfIdentify As String
        Get
            If Bootstrapper.IsDesignMode = True Then Return "(GenderSelfIdentify Value)"
            Dim intID As LKPupilViewModel = PupilID_PupilLK
            If intID Is Nothing Then
                ' Nothing when no pupil is linked.
                Return Nothing
            Else
                Return intID.GenderSelfIdentify
            End If
        End Get
    End Property

    ''' <summary>
    ''' Caption for the self-identified gender field, with the English fallback "Gender Self
    ''' Identify".
    ''' </summary>
    ReadOnly Property PupilID_GenderSelfIdentify_Label As String
        Get
            Dim strResult As String = ""
            If UserGetLabelDsc("PupilID_GenderSelfIdentify", strResult) = False Then
                strResult = XperiosLanguage.GetLanguageString("GenderSelfIdentify", "Gender Self Identify")
            End If
            Return strResult
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the self-identified gender field, following the shared rule.
    ''' </summary>
    Public ReadOnly Property PupilID_GenderSelfIdentify_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_GenderSelfIdentify")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixViewModel.ViewModeEnum.List Then
                        ' Uses a string emptiness test, whereas the Guid-valued gender field uses
                        ' HasValue.
                        If PupilID_GenderSelfIdentify = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Self-identified ethnicity text from the linked pupil, returned as stored.
    ''' </summary>
    <VSEditor("tblPupil", "EthnicitySelfIdentify", MaxLength:=30)> ReadOnly Property PupilID_EthnicitySelfIdentify As String
        Get
            If Bootstrapper.IsDesignMode = True Then Return "(EthnicitySelfIdentify Value)"
            Dim intID As LKPupilViewModel = PupilID_PupilLK
            If intID Is Nothing Then
                ' Nothing when no pupil is linked.
                Return Nothing
            Else
                Return intID.EthnicitySelfIdentify
            End If
        End Get
    End Property

    ''' <summary>
    ''' Caption for the self-identified ethnicity field, with the English fallback "Ethnicity Self
    ''' Identify".
    ''' </summary>
    ReadOnly Property PupilID_EthnicitySelfIdentify_Label As String
        Get
            Dim strResult As String = ""
            If UserGetLabelDsc("PupilID_EthnicitySelfIdentify", strResult) = False Then
                strResult = XperiosLanguage.GetLanguageString("EthnicitySelfIdentify", "Ethnicity Self Identify")
            End If
            Return strResult
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the self-identified ethnicity field, following the shared rule.
    ''' </summary>
    Public ReadOnly Property PupilID_EthnicitySelfIdentify_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_EthnicitySelfIdentify")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixViewModel.ViewModeEnum.List Then
                        ' A blank or missing value hides the list cell. Non-list modes always show
                        ' it.
                        If PupilID_EthnicitySelfIdentify = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Boolean FSM flag from the linked pupil. It reports False when no pupil is linked and in
    ''' design mode.
    ''' </summary>
    <VSEditor("tblPupil", "FSM")> ReadOnly Property PupilID_FSM As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then Return False
            Dim intID As LKPupilViewModel = PupilID_PupilLK
            If intID Is Nothing Then
                ' An unlinked pupil reads as False, so the value alone cannot show whether a pupil
                ' is present.
                Return False
            Else
                Return intID.FSM
            End If
        End Get
    End Property

    ''' <summary>
    ''' Caption for the FSM flag. The key and the English fallback are both "FSM".
    ''' </summary>
    ReadOnly Property PupilID_FSM_Label As String
        Get
            Dim strResult As String = ""
            If UserGetLabelDsc("PupilID_FSM", strResult) = False Then
                strResult = XperiosLanguage.GetLanguageString("FSM", "FSM")
            End If
            Return strResult
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the FSM flag, following the shared Hide/Show/Notspecified rule.
    ''' </summary>
    Public ReadOnly Property PupilID_FSM_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_FSM")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' With no rule specified, the flag is shown in list mode as in every other
                    ' mode, because a Boolean has nothing empty to test.
                    If ViewMode = TortenixViewModel.ViewModeEnum.List Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

End Class
