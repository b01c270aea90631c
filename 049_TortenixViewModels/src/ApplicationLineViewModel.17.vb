' Exposes read-only display data for the pupil linked to an application line, read through the
' PupilID_PupilLK lookup object. Each field has a value getter, a _Label getter and a _Visible
' getter; DOB and Gender also have a _Formatted getter. The value getter returns a fixed value in
' design mode before touching the lookup, and otherwise returns Nothing or False when no pupil is
' linked. Label and visibility getters first ask user-code hooks keyed by the full property name,
' and fall back to defaults only when the hook gives no answer. The VSEditor attribute on each
' value getter names a table, a column and, for strings, a MaxLength for editor metadata; the
' getters never check that length.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core.ViewModels.TortenixCoreEnums

Partial Public Class ApplicationLineViewModel
    Inherits ListModifyItemBaseViewModel


#Region "PupilID Wrapper"
    ''' <summary>
    ''' Boolean fields cannot be empty, so design mode and a missing PupilID_PupilLK both read as
    ''' False. A caller cannot tell an unlinked pupil from one whose flag is off.
    ''' </summary>
    <VSEditor("tblPupil", "Contact2ShareInfoAllowed")>
    Public ReadOnly Property PupilID_Contact2ShareInfoAllowed As Boolean
        Get
            If Bootstrapper.isDesignMode Then Return False

            If PupilID_PupilLK Is Nothing Then Return False
            Return PupilID_PupilLK.Contact2ShareInfoAllowed
        End Get
    End Property
    ''' <summary>
    ''' UserGetLabelDsc is asked first. When it returns True, sLabel is returned exactly as it
    ''' stands after that call, even if empty, and GetTextString is never reached. Only a False
    ''' result loads the default text by key, with the second argument as fallback text.
    ''' </summary>
    Public ReadOnly Property PupilID_Contact2ShareInfoAllowed_Label As String
        Get
            Dim sLabel As String = ""
            ' check user code for label
            If UserGetLabelDsc("PupilID_Contact2ShareInfoAllowed", sLabel) = False Then
                ' not user modified, get default
                sLabel = EnsembleViewModel.GetTextString("Contact2ShareInfoAllowed", "Contact 2Share Info Allowed")
            End If
            Return sLabel
        End Get
    End Property
    ''' <summary>
    ''' Visibility is resolved in order: an explicit user-code verdict wins, then the view-mode rule
    ''' applies, and Case Else hides the field for any enum value not listed.
    ''' </summary>
    Public ReadOnly Property PupilID_Contact2ShareInfoAllowed_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_Contact2ShareInfoAllowed")
                Case CheckVisibilityEnum.Not_Visible
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                ' For this Boolean field both branches return True, so with no user setting it
                ' shows in every view mode, Browsing included, whatever the flag's value.
                Case CheckVisibilityEnum.Not_Specified
                    If ViewMode = ViewModeEnum.Browsing Then Return True
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' MaxLength:=3 is metadata on the attribute only. The getter passes on whatever the lookup
    ''' holds, whatever its length.
    ''' </summary>
    <VSEditor("tblPupil", "NationalityCode", MaxLength:=3)>
    Public ReadOnly Property PupilID_NationalityCode As String
        Get
            If Bootstrapper.isDesignMode Then Return "(NationalityCode Value)"

            ' This returns Nothing, not "", when no pupil is linked. Visual Basic's = operator
            ' treats Nothing as equal to "", so the _Visible check below handles both cases in the
            ' same way.
            If PupilID_PupilLK Is Nothing Then Return Nothing
            Return PupilID_PupilLK.NationalityCode
        End Get
    End Property
    ''' <summary>
    ''' The user-code key keeps the PupilID_ prefix but the GetTextString key drops it. A user
    ''' override therefore targets this wrapper alone, while the default caption comes from the
    ''' shared "NationalityCode" text entry.
    ''' </summary>
    Public ReadOnly Property PupilID_NationalityCode_Label As String
        Get
            Dim sLabel As String = ""
            ' check user code for label
            If UserGetLabelDsc("PupilID_NationalityCode", sLabel) = False Then
                ' not user modified, get default
                sLabel = EnsembleViewModel.GetTextString("NationalityCode", "Nationality Code")
            End If
            Return sLabel
        End Get
    End Property
    Public ReadOnly Property PupilID_NationalityCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_NationalityCode")
                Case CheckVisibilityEnum.Not_Visible
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.Not_Specified
                    If ViewMode = ViewModeEnum.Browsing Then
                        ' In Browsing mode an empty value hides the field, and so does a missing
                        ' lookup, because Nothing = "" is True. A value of a single space is not
                        ' equal to "", so it still shows.
                        If PupilID_NationalityCode = "" Then Return False
                        Return True
                    End If
                    ' Any view mode other than Browsing shows the field whether or not it has a
                    ' value.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblPupil", "EthnicGroup")>
    Public ReadOnly Property PupilID_EthnicGroup As Guid?
        Get
            ' Design mode returns a parsed Guid rather than Nothing, so the nullable HasValue test
            ' in PupilID_EthnicGroup_Visible sees a value.
            If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            ' A missing lookup returns Nothing for the nullable Guid, and the lookup's own null
            ' passes through unchanged on the next line.
            If PupilID_PupilLK Is Nothing Then Return Nothing
            Return PupilID_PupilLK.EthnicGroup
        End Get
    End Property
    Public ReadOnly Property PupilID_EthnicGroup_Label As String
        Get
            Dim sLabel As String = ""
            ' check user code for label
            If UserGetLabelDsc("PupilID_EthnicGroup", sLabel) = False Then
                ' not user modified, get default
                sLabel = EnsembleViewModel.GetTextString("EthnicGroup", "Ethnic Group")
            End If
            Return sLabel
        End Get
    End Property
    Public ReadOnly Property PupilID_EthnicGroup_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_EthnicGroup")
                Case CheckVisibilityEnum.Not_Visible
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.Not_Specified
                    If ViewMode = ViewModeEnum.Browsing Then
                        ' On a Guid? value, Is Nothing tests HasValue. Only a missing lookup or a
                        ' null EthnicGroup hides the field in Browsing; any Guid that is present
                        ' counts as a value.
                        If PupilID_EthnicGroup Is Nothing Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblPupil", "DOB")>
    Public ReadOnly Property PupilID_DOB As Date?
        Get
            ' CDate parses this text using the current culture's date rules, and only design mode
            ' reaches it.
            If Bootstrapper.isDesignMode Then Return CDate("01-Jan-2000")

            If PupilID_PupilLK Is Nothing Then Return Nothing
            Return PupilID_PupilLK.DOB
        End Get
    End Property
    ''' <summary>
    ''' This returns "" when DOB is null and user code supplies no formatted value. A caller can
    ''' bind to it directly without a null check.
    ''' </summary>
    Public ReadOnly Property PupilID_DOB_Formatted As String
        Get
            Dim sFormatted As String = ""
            ' check user code for formatted value
            If UserGetFormattedValue("PupilID_DOB", sFormatted) = False Then
                ' String.Format receives the boxed Date, because a Nullable with a value boxes to
                ' its underlying Date. The dd-MMM-yy pattern takes month names from
                ' CurrentUICulture: 5 March 2010 under an English UI culture gives "05-Mar-10",
                ' and other cultures give their own month abbreviation.
                If PupilID_DOB.HasValue Then sFormatted = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", PupilID_DOB)
            End If
            Return sFormatted
        End Get
    End Property
    Public ReadOnly Property PupilID_DOB_Label As String
        Get
            Dim sLabel As String = ""
            ' check user code for label
            If UserGetLabelDsc("PupilID_DOB", sLabel) = False Then
                ' not user modified, get default
                sLabel = EnsembleViewModel.GetTextString("DOB", "DOB")
            End If
            Return sLabel
        End Get
    End Property
    Public ReadOnly Property PupilID_DOB_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_DOB")
                Case CheckVisibilityEnum.Not_Visible
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.Not_Specified
                    If ViewMode = ViewModeEnum.Browsing Then
                        ' This tests the raw Date?, not the formatted text. A null DOB hides the
                        ' field in Browsing even if user code would have supplied a formatted
                        ' string.
                        If PupilID_DOB Is Nothing Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The value is a single-character code. PupilID_Gender_Formatted turns it into display text,
    ''' while the label and visibility getters work on the raw code.
    ''' </summary>
    <VSEditor("tblPupil", "Gender", MaxLength:=1)>
    Public ReadOnly Property PupilID_Gender As String
        Get
            If Bootstrapper.isDesignMode Then Return "F"

            If PupilID_PupilLK Is Nothing Then Return Nothing
            Return PupilID_PupilLK.Gender
        End Get
    End Property
    Public ReadOnly Property PupilID_Gender_Formatted As String
        Get
            Dim sFormatted As String = ""
            ' check user code for formatted value
            If UserGetFormattedValue("PupilID_Gender", sFormatted) = False Then
                ' With no user-code text, a null code gives "". Otherwise the Select Case maps F,
                ' M, R and T to fixed English words that do not go through GetTextString, so these
                ' words are not localised the way the labels are.
                If PupilID_Gender Is Nothing Then
                    sFormatted = ""
                Else
                    ' For example, a stored "M" gives "Male", while a code outside the four
                    ' listed, such as "X", falls to Case Else and formats as "".
                    Select Case PupilID_Gender
                        Case "F"
                            sFormatted = "Female"
                        Case "M"
                            sFormatted = "Male"
                        Case "R"
                            sFormatted = "Rather no say"
                        Case "T"
                            sFormatted = "Trans Gender"
                        Case Else
                            sFormatted = ""
                    End Select
                End If
            End If
            Return sFormatted
        End Get
    End Property
    Public ReadOnly Property PupilID_Gender_Label As String
        Get
            Dim sLabel As String = ""
            ' check user code for label
            If UserGetLabelDsc("PupilID_Gender", sLabel) = False Then
                ' not user modified, get default
                sLabel = EnsembleViewModel.GetTextString("Gender", "Gender")
            End If
            Return sLabel
        End Get
    End Property
    Public ReadOnly Property PupilID_Gender_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_Gender")
                Case CheckVisibilityEnum.Not_Visible
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.Not_Specified
                    If ViewMode = ViewModeEnum.Browsing Then
                        ' Visibility tests the raw code, not PupilID_Gender_Formatted. An
                        ' unrecognised code such as "X" stays visible in Browsing even though its
                        ' formatted text is blank.
                        If PupilID_Gender = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' From here the attribute names tblContact instead of tblPupil, but the value still comes from
    ''' the same PupilID_PupilLK object.
    ''' </summary>
    <VSEditor("tblContact", "FirstName", MaxLength:=30)>
    Public ReadOnly Property PupilID_FirstName As String
        Get
            If Bootstrapper.isDesignMode Then Return "(FirstName Value)"

            If PupilID_PupilLK Is Nothing Then Return Nothing
            Return PupilID_PupilLK.FirstName
        End Get
    End Property
    Public ReadOnly Property PupilID_FirstName_Label As String
        Get
            ' The label comes from the user hook when it answers, otherwise from the "FirstName"
            ' text entry with "First Name" as fallback.
            Dim sLabel As String = ""
            ' check user code for label
            If UserGetLabelDsc("PupilID_FirstName", sLabel) = False Then
                ' not user modified, get default
                sLabel = EnsembleViewModel.GetTextString("FirstName", "First Name")
            End If
            Return sLabel
        End Get
    End Property
    Public ReadOnly Property PupilID_FirstName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_FirstName")
                Case CheckVisibilityEnum.Not_Visible
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.Not_Specified
                    If ViewMode = ViewModeEnum.Browsing Then
                        ' In Browsing mode a blank first name hides only this field. The other
                        ' contact fields each decide their own visibility from their own value.
                        If PupilID_FirstName = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblContact", "AddressLine1", MaxLength:=50)>
    Public ReadOnly Property PupilID_AddressLine1 As String
        Get
            ' In design mode the getter returns fixed text and does not consult the lookup, so
            ' design mode never depends on a linked pupil.
            If Bootstrapper.isDesignMode Then Return "(AddressLine1 Value)"

            If PupilID_PupilLK Is Nothing Then Return Nothing
            Return PupilID_PupilLK.AddressLine1
        End Get
    End Property
    Public ReadOnly Property PupilID_AddressLine1_Label As String
        Get
            Dim sLabel As String = ""
            ' check user code for label
            If UserGetLabelDsc("PupilID_AddressLine1", sLabel) = False Then
                ' not user modified, get default
                sLabel = EnsembleViewModel.GetTextString("AddressLine1", "Address Line 1")
            End If
            Return sLabel
        End Get
    End Property
    Public ReadOnly Property PupilID_AddressLine1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_AddressLine1")
                Case CheckVisibilityEnum.Not_Visible
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.Not_Specified
                    If ViewMode = ViewModeEnum.Browsing Then
                        ' Each address line is tested on its own. A pupil with AddressLine1 but no
                        ' AddressLine2 shows only the first line in Browsing.
                        If PupilID_AddressLine1 = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblContact", "AddressLine2", MaxLength:=50)>
    Public ReadOnly Property PupilID_AddressLine2 As String
        Get
            ' This follows the same pattern as AddressLine1: design-mode text first, then Nothing
            ' when no pupil is linked, then the lookup's value.
            If Bootstrapper.isDesignMode Then Return "(AddressLine2 Value)"

            If PupilID_PupilLK Is Nothing Then Return Nothing
            Return PupilID_PupilLK.AddressLine2
        End Get
    End Property
    Public ReadOnly Property PupilID_AddressLine2_Label As String
        Get
            Dim sLabel As String = ""
            ' check user code for label
            If UserGetLabelDsc("PupilID_AddressLine2", sLabel) = False Then
                ' not user modified, get default
                sLabel = EnsembleViewModel.GetTextString("AddressLine2", "Address Line 2")
            End If
            Return sLabel
        End Get
    End Property
    Public ReadOnly Property PupilID_AddressLine2_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_AddressLine2")
                Case CheckVisibilityEnum.Not_Visible
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.Not_Specified
                    If ViewMode = ViewModeEnum.Browsing Then
                        ' A missing lookup, Nothing or "" all hide this line in Browsing mode,
                        ' because VB string equality treats Nothing as "".
                        If PupilID_AddressLine2 = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblContact", "Town", MaxLength:=50)>
    Public ReadOnly Property PupilID_Town As String
        Get
            ' This returns the lookup's Town as stored. MaxLength:=50 is not applied here.
            If Bootstrapper.isDesignMode Then Return "(Town Value)"

            If PupilID_PupilLK Is Nothing Then Return Nothing
            Return PupilID_PupilLK.Town
        End Get
    End Property
    Public ReadOnly Property PupilID_Town_Label As String
        Get
            ' The text key "Town" and the fallback "Town" are the same, so the caption reads
            ' "Town" when GetTextString has no entry for the key.
            Dim sLabel As String = ""
            ' check user code for label
            If UserGetLabelDsc("PupilID_Town", sLabel) = False Then
                ' not user modified, get default
                sLabel = EnsembleViewModel.GetTextString("Town", "Town")
            End If
            Return sLabel
        End Get
    End Property
    Public ReadOnly Property PupilID_Town_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_Town")
                Case CheckVisibilityEnum.Not_Visible
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.Not_Specified
                    If ViewMode = ViewModeEnum.Browsing Then
                        ' In Browsing mode the field hides when Town is blank or no pupil is
                        ' linked; in other modes it always shows.
                        If PupilID_Town = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblContact", "County", MaxLength:=50)>
    Public ReadOnly Property PupilID_County As String
        Get
            ' This returns the lookup's County as stored, or Nothing when PupilID_PupilLK is not
            ' set.
            If Bootstrapper.isDesignMode Then Return "(County Value)"

            If PupilID_PupilLK Is Nothing Then Return Nothing
            Return PupilID_PupilLK.County
        End Get
    End Property
    Public ReadOnly Property PupilID_County_Label As String
        Get
            Dim sLabel As String = ""
            ' check user code for label
            If UserGetLabelDsc("PupilID_County", sLabel) = False Then
                ' not user modified, get default
                sLabel = EnsembleViewModel.GetTextString("County", "County")
            End If
            Return sLabel
        End Get
    End Property
    Public ReadOnly Property PupilID_County_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_County")
                Case CheckVisibilityEnum.Not_Visible
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.Not_Specified
                    If ViewMode = ViewModeEnum.Browsing Then
                        ' An empty County hides the field only in Browsing mode. In any other mode
                        ' the field shows even when blank.
                        If PupilID_County = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' MaxLength:=10 on the attribute is editor metadata. The getter itself does no checking or
    ''' formatting of the post code.
    ''' </summary>
    <VSEditor("tblContact", "PostCode", MaxLength:=10)>
    Public ReadOnly Property PupilID_PostCode As String
        Get
            If Bootstrapper.isDesignMode Then Return "(PostCode Value)"

            If PupilID_PupilLK Is Nothing Then Return Nothing
            Return PupilID_PupilLK.PostCode
        End Get
    End Property
    Public ReadOnly Property PupilID_PostCode_Label As String
        Get
            Dim sLabel As String = ""
            ' check user code for label
            If UserGetLabelDsc("PupilID_PostCode", sLabel) = False Then
                ' not user modified, get default
                sLabel = EnsembleViewModel.GetTextString("PostCode", "Post Code")
            End If
            Return sLabel
        End Get
    End Property
    Public ReadOnly Property PupilID_PostCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_PostCode")
                Case CheckVisibilityEnum.Not_Visible
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.Not_Specified
                    If ViewMode = ViewModeEnum.Browsing Then
                        ' A blank or missing post code hides the field in Browsing. Unlike DOB and
                        ' Gender, there is no _Formatted getter, so the raw value is what gets
                        ' displayed.
                        If PupilID_PostCode = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' This country code comes from tblContact, while PupilID_NationalityCode comes from tblPupil.
    ''' The two are separate values and may differ.
    ''' </summary>
    <VSEditor("tblContact", "CountryCode", MaxLength:=3)>
    Public ReadOnly Property PupilID_CountryCode As String
        Get
            If Bootstrapper.isDesignMode Then Return "(CountryCode Value)"

            If PupilID_PupilLK Is Nothing Then Return Nothing
            Return PupilID_PupilLK.CountryCode
        End Get
    End Property
    Public ReadOnly Property PupilID_CountryCode_Label As String
        Get
            Dim sLabel As String = ""
            ' check user code for label
            If UserGetLabelDsc("PupilID_CountryCode", sLabel) = False Then
                ' not user modified, get default
                sLabel = EnsembleViewModel.GetTextString("CountryCode", "Country Code")
            End If
            Return sLabel
        End Get
    End Property
    Public ReadOnly Property PupilID_CountryCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_CountryCode")
                Case CheckVisibilityEnum.Not_Visible
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.Not_Specified
                    If ViewMode = ViewModeEnum.Browsing Then
                        ' In Browsing mode this field hides when the country code is blank, in the
                        ' same way as the nationality code.
                        If PupilID_CountryCode = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblContact", "Email", MaxLength:=100)>
    Public ReadOnly Property PupilID_Email As String
        Get
            ' In design mode the getter returns fixed text; otherwise it passes on the lookup's
            ' Email unchanged, with no validation.
            If Bootstrapper.isDesignMode Then Return "(Email Value)"

            If PupilID_PupilLK Is Nothing Then Return Nothing
            Return PupilID_PupilLK.Email
        End Get
    End Property
    Public ReadOnly Property PupilID_Email_Label As String
        Get
            Dim sLabel As String = ""
            ' check user code for label
            If UserGetLabelDsc("PupilID_Email", sLabel) = False Then
                ' not user modified, get default
                sLabel = EnsembleViewModel.GetTextString("Email", "Email")
            End If
            Return sLabel
        End Get
    End Property
    Public ReadOnly Property PupilID_Email_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_Email")
                Case CheckVisibilityEnum.Not_Visible
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.Not_Specified
                    If ViewMode = ViewModeEnum.Browsing Then
                        ' An empty or missing email hides the field when browsing. Note that
                        ' PupilID_BlockAllCommunication does not take part in this visibility
                        ' decision.
                        If PupilID_Email = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblContact", "Mobile1", MaxLength:=20)>
    Public ReadOnly Property PupilID_Mobile1 As String
        Get
            ' The getter returns the lookup's Mobile1 as stored, or Nothing when no pupil is
            ' linked.
            If Bootstrapper.isDesignMode Then Return "(Mobile1 Value)"

            If PupilID_PupilLK Is Nothing Then Return Nothing
            Return PupilID_PupilLK.Mobile1
        End Get
    End Property
    Public ReadOnly Property PupilID_Mobile1_Label As String
        Get
            Dim sLabel As String = ""
            ' check user code for label
            If UserGetLabelDsc("PupilID_Mobile1", sLabel) = False Then
                ' not user modified, get default
                sLabel = EnsembleViewModel.GetTextString("Mobile1", "Mobile 1")
            End If
            Return sLabel
        End Get
    End Property
    Public ReadOnly Property PupilID_Mobile1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_Mobile1")
                Case CheckVisibilityEnum.Not_Visible
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.Not_Specified
                    If ViewMode = ViewModeEnum.Browsing Then
                        ' A blank mobile number hides the field in Browsing, and this is decided
                        ' separately from LandLine1.
                        If PupilID_Mobile1 = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblContact", "LandLine1", MaxLength:=20)>
    Public ReadOnly Property PupilID_LandLine1 As String
        Get
            ' The getter returns the lookup's LandLine1 as stored, or Nothing when no pupil is
            ' linked.
            If Bootstrapper.isDesignMode Then Return "(LandLine1 Value)"

            If PupilID_PupilLK Is Nothing Then Return Nothing
            Return PupilID_PupilLK.LandLine1
        End Get
    End Property
    Public ReadOnly Property PupilID_LandLine1_Label As String
        Get
            Dim sLabel As String = ""
            ' check user code for label
            If UserGetLabelDsc("PupilID_LandLine1", sLabel) = False Then
                ' not user modified, get default
                sLabel = EnsembleViewModel.GetTextString("LandLine1", "Land Line 1")
            End If
            Return sLabel
        End Get
    End Property
    Public ReadOnly Property PupilID_LandLine1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_LandLine1")
                Case CheckVisibilityEnum.Not_Visible
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.Not_Specified
                    If ViewMode = ViewModeEnum.Browsing Then
                        ' A blank land line hides the field in Browsing. If both phone fields are
                        ' blank, neither is shown in that mode.
                        If PupilID_LandLine1 = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblContact", "ZendevioContactID")>
    Public ReadOnly Property PupilID_ZendevioContactID As Guid?
        Get
            ' Design mode returns a parsed Guid value instead of Nothing, so the HasValue test in
            ' the matching _Visible getter sees a value.
            If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            If PupilID_PupilLK Is Nothing Then Return Nothing
            Return PupilID_PupilLK.ZendevioContactID
        End Get
    End Property
    Public ReadOnly Property PupilID_ZendevioContactID_Label As String
        Get
            Dim sLabel As String = ""
            ' check user code for label
            If UserGetLabelDsc("PupilID_ZendevioContactID", sLabel) = False Then
                ' not user modified, get default
                sLabel = EnsembleViewModel.GetTextString("ZendevioContactID", "Zendevio Contact ID")
            End If
            Return sLabel
        End Get
    End Property
    Public ReadOnly Property PupilID_ZendevioContactID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_ZendevioContactID")
                Case CheckVisibilityEnum.Not_Visible
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.Not_Specified
                    If ViewMode = ViewModeEnum.Browsing Then
                        ' Is Nothing on the Guid? tests HasValue. Browsing hides the field only
                        ' when the lookup is missing or its contact ID is null.
                        If PupilID_ZendevioContactID Is Nothing Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblContact", "BlockAllCommunication")>
    Public ReadOnly Property PupilID_BlockAllCommunication As Boolean
        Get
            ' Design mode and a missing lookup both give False. This getter only reports the flag
            ' and does not stop anything itself.
            If Bootstrapper.isDesignMode Then Return False

            If PupilID_PupilLK Is Nothing Then Return False
            Return PupilID_PupilLK.BlockAllCommunication
        End Get
    End Property
    Public ReadOnly Property PupilID_BlockAllCommunication_Label As String
        Get
            Dim sLabel As String = ""
            ' check user code for label
            If UserGetLabelDsc("PupilID_BlockAllCommunication", sLabel) = False Then
                ' not user modified, get default
                sLabel = EnsembleViewModel.GetTextString("BlockAllCommunication", "Block All Communication")
            End If
            Return sLabel
        End Get
    End Property
    Public ReadOnly Property PupilID_BlockAllCommunication_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_BlockAllCommunication")
                Case CheckVisibilityEnum.Not_Visible
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.Not_Specified
                    ' As with the other Boolean fields, with no user setting both branches return
                    ' True. Browsing never hides this flag, even when it is False.
                    If ViewMode = ViewModeEnum.Browsing Then Return True
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The attribute puts this flag back on tblPupil, but it is still read from PupilID_PupilLK. A
    ''' missing lookup reads as False.
    ''' </summary>
    <VSEditor("tblPupil", "Archive")>
    Public ReadOnly Property PupilID_Archive As Boolean
        Get
            If Bootstrapper.isDesignMode Then Return False

            If PupilID_PupilLK Is Nothing Then Return False
            Return PupilID_PupilLK.Archive
        End Get
    End Property
    Public ReadOnly Property PupilID_Archive_Label As String
        Get
            Dim sLabel As String = ""
            ' check user code for label
            If UserGetLabelDsc("PupilID_Archive", sLabel) = False Then
                ' not user modified, get default
                sLabel = EnsembleViewModel.GetTextString("Archive", "Archive")
            End If
            Return sLabel
        End Get
    End Property
    Public ReadOnly Property PupilID_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_Archive")
                Case CheckVisibilityEnum.Not_Visible
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.Not_Specified
                    ' With no user setting, the Archive flag shows in every view mode; the only
                    ' way to hide it is a Not_Visible or unlisted result from
                    ' UserCodeCheckVisibility.
                    If ViewMode = ViewModeEnum.Browsing Then Return True
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

End Class
