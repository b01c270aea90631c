Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class ExamSessionApplicantViewModel
    Inherits PupilActivityViewModel

#Region "User Fields"

#Region "Pupil Fields"

#Region "Contact 1"

    ''' <summary>
    ''' Boolean fields have no empty state, so this rule only consults the user hook. When the hook
    ''' does not decide, the field is shown in every view mode.
    ''' </summary>
    Public ReadOnly Property PupilID_Contact1ShareInfoAllowed_Visible As Boolean
        Get
            ' The user hook is asked first, keyed by the full property name including the PupilID_
            ' prefix. An explicit VisibleConditionFalse or VisibleConditionTrue overrides every
            ' built-in rule below.
            Select Case UserCodeCheckVisibility("PupilID_Contact1ShareInfoAllowed")
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleConditionFalse : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleConditionTrue : Return True
                ' The empty Select on ViewMode has no cases, so a NotHandled result always lands
                ' on Return True. Adding a mode-specific case here would change that default.
                Case TortenixCoreEnums.CheckVisibilityEnum.NotHandled : Select Case ViewMode : End Select
                    Return True
            End Select
            ' Any other hook result falls through to here and hides the field. Hidden is the
            ' default for results this Select does not list.
            Return False
        End Get
    End Property

#End Region

#End Region

#Region "Contact 2"

    ''' <summary>
    ''' Ties the property to the Contact2ShareInfoAllowed column of tblPupil. Having no MaxLength
    ''' fits a Boolean column.
    ''' </summary>
    <VSEditor("tblPupil", "Contact2ShareInfoAllowed")>
    Public ReadOnly Property PupilID_Contact2ShareInfoAllowed As Boolean
        Get
            ' Design mode is checked before the pupil lookup, because no pupil is loaded in the
            ' designer. Moving this below the null check would give the designer False instead of
            ' the placeholder.
            If Bootstrapper.IsDesignMode Then Return False
            ' With no linked pupil, a Boolean field reads as False rather than Nothing. A missing
            ' pupil therefore looks the same as a stored False.
            If PupilID_PupilLK Is Nothing Then
                Return False
            Else
                Return PupilID_PupilLK.Contact2ShareInfoAllowed
            End If
        End Get
    End Property

    ''' <summary>
    ''' The caption falls back to the built-in English text when neither a user override nor a
    ''' language entry exists. That text appears exactly as written in the call, spacing included.
    ''' </summary>
    Public ReadOnly Property PupilID_Contact2ShareInfoAllowed_Label() As String
        Get
            Dim strLabel As String = ""
            ' UserGetLabelDsc fills strLabel by reference and returns True only when a user
            ' override exists. When it returns False, strLabel keeps its empty start value until
            ' the language lookup replaces it.
            If Not UserGetLabelDsc("PupilID_Contact2ShareInfoAllowed", strLabel) Then
                ' The language key is the bare column name, while the override key above carries
                ' the PupilID_ prefix. Renaming either key breaks only its own lookup. The second
                ' argument is the caption used when the language table has no entry.
                strLabel = XperiosLanguage.GetLanguageString("Contact2ShareInfoAllowed", "Contact 2Share Info Allowed")
            End If
            Return strLabel
        End Get
    End Property

    ''' <summary>
    ''' Same rule as Contact 1: the user hook decides, and otherwise the field always shows.
    ''' </summary>
    Public ReadOnly Property PupilID_Contact2ShareInfoAllowed_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_Contact2ShareInfoAllowed")
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleConditionFalse : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleConditionTrue : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotHandled : Select Case ViewMode : End Select
                    Return True
            End Select
            Return False
        End Get
    End Property

#End Region

#End Region

#Region "System Fields"

#Region "Contact"

    <VSEditor("tblPupil", "NationalityCode", MaxLength:=3)>
    Public ReadOnly Property PupilID_NationalityCode As String
        Get
            ' In the designer a readable placeholder stands in for the value, so the layout can be
            ' judged without data.
            If Bootstrapper.IsDesignMode Then Return "(NationalityCode Value)"
            If PupilID_PupilLK Is Nothing Then
                ' A missing pupil yields Nothing, which the View-mode rule below treats the same
                ' as an empty string.
                Return Nothing
            Else
                Return PupilID_PupilLK.NationalityCode
            End If
        End Get
    End Property

    Public ReadOnly Property PupilID_NationalityCode_Label() As String
        Get
            Dim strLabel As String = ""
            If Not UserGetLabelDsc("PupilID_NationalityCode", strLabel) Then
                strLabel = XperiosLanguage.GetLanguageString("NationalityCode", "Nationality Code")
            End If
            Return strLabel
        End Get
    End Property

    Public ReadOnly Property PupilID_NationalityCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_NationalityCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleConditionFalse : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleConditionTrue : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotHandled : Select Case ViewMode
                        ' In View mode, VB string equality treats Nothing and "" as equal. A field
                        ' with no pupil, a null value or an empty value is hidden, and a value of
                        ' only spaces is still shown. In edit modes the field always shows so it
                        ' can be filled in.
                        Case TortenixCoreEnums.ViewModeEnum.View : If PupilID_NationalityCode = "" Then Return False Else Return True
                        Case Else : Return True
                    End Select
            End Select
            ' Reached only when the hook returns a result other than the three handled above. The
            ' field is then hidden.
            Return False
        End Get
    End Property

#End Region

#Region "Contact"

    <VSEditor("tblPupil", "EthnicGroup")>
    Public ReadOnly Property PupilID_EthnicGroup As Guid?
        Get
            ' The designer gets a fixed Guid so the field renders. Only its presence matters to
            ' the visibility rule, not its value.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If PupilID_PupilLK Is Nothing Then
                Return Nothing
            Else
                Return PupilID_PupilLK.EthnicGroup
            End If
        End Get
    End Property

    Public ReadOnly Property PupilID_EthnicGroup_Label() As String
        Get
            Dim strLabel As String = ""
            If Not UserGetLabelDsc("PupilID_EthnicGroup", strLabel) Then
                strLabel = XperiosLanguage.GetLanguageString("EthnicGroup", "Ethnic Group")
            End If
            Return strLabel
        End Get
    End Property

    Public ReadOnly Property PupilID_EthnicGroup_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_EthnicGroup")
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleConditionFalse : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleConditionTrue : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotHandled : Select Case ViewMode
                        ' Nullable Guids are hidden in View mode only when they have no value. Any
                        ' stored Guid counts as present, whatever it is.
                        Case TortenixCoreEnums.ViewModeEnum.View : If PupilID_EthnicGroup Is Nothing Then Return False Else Return True
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

#End Region

#Region "Contact"

    <VSEditor("tblPupil", "DOB")>
    Public ReadOnly Property PupilID_DOB As Date?
        Get
            ' The design-time DOB goes through an implicit conversion into Date?, so the designer
            ' shows a sample date.
            If Bootstrapper.IsDesignMode Then Return "01-Jan-2000"
            If PupilID_PupilLK Is Nothing Then
                Return Nothing
            Else
                Return PupilID_PupilLK.DOB
            End If
        End Get
    End Property

    ''' <summary>
    ''' The display string for DOB. A user formatter takes precedence. Otherwise the date is
    ''' formatted with the current UI culture, not the current culture.
    ''' </summary>
    Public ReadOnly Property PupilID_DOB_Formatted() As String
        Get
            Dim strFormatted As String = ""
            ' UserGetFormattedValue works like the label hook: it writes strFormatted by reference
            ' and returns True when it handled the value.
            If Not UserGetFormattedValue("PupilID_DOB", strFormatted) Then
                ' dd-MMM-yy gives a two-digit day, an abbreviated month name in the UI culture and
                ' a two-digit year. For example, 5 March 2009 under an English UI culture becomes
                ' "05-Mar-09". A null DOB leaves the result as "".
                If PupilID_DOB IsNot Nothing Then strFormatted = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", PupilID_DOB)
            End If
            ' The result is never Nothing. It is "" when there is neither a user format nor a DOB.
            Return strFormatted
        End Get
    End Property

    Public ReadOnly Property PupilID_DOB_Label() As String
        Get
            Dim strLabel As String = ""
            If Not UserGetLabelDsc("PupilID_DOB", strLabel) Then
                strLabel = XperiosLanguage.GetLanguageString("DOB", "DOB")
            End If
            Return strLabel
        End Get
    End Property

    Public ReadOnly Property PupilID_DOB_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_DOB")
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleConditionFalse : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleConditionTrue : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotHandled : Select Case ViewMode
                        ' DOB visibility tests the raw Date? for a value, not the formatted
                        ' string. A user formatter that returns "" therefore does not hide a DOB
                        ' that is present.
                        Case TortenixCoreEnums.ViewModeEnum.View : If PupilID_DOB Is Nothing Then Return False Else Return True
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

#End Region

#Region "Contact"

    <VSEditor("tblPupil", "Gender")>
    Public ReadOnly Property PupilID_Gender As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If PupilID_PupilLK Is Nothing Then
                Return Nothing
            Else
                Return PupilID_PupilLK.Gender
            End If
        End Get
    End Property

    Public ReadOnly Property PupilID_Gender_Label() As String
        Get
            Dim strLabel As String = ""
            If Not UserGetLabelDsc("PupilID_Gender", strLabel) Then
                strLabel = XperiosLanguage.GetLanguageString("Gender", "Gender")
            End If
            Return strLabel
        End Get
    End Property

    Public ReadOnly Property PupilID_Gender_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_Gender")
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleConditionFalse : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleConditionTrue : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotHandled : Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View : If PupilID_Gender Is Nothing Then Return False Else Return True
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

#End Region

#Region "Contact"

    ''' <summary>
    ''' This field and the address and contact fields below come from tblContact, while the fields
    ''' above come from tblPupil. All of them are read through the same PupilID_PupilLK lookup.
    ''' </summary>
    <VSEditor("tblContact", "FirstName", MaxLength:=30)>
    Public ReadOnly Property PupilID_FirstName As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(FirstName Value)"
            If PupilID_PupilLK Is Nothing Then
                Return Nothing
            Else
                ' Returned as stored, with no trimming. The View-mode rule compares this exact
                ' value against "".
                Return PupilID_PupilLK.FirstName
            End If
        End Get
    End Property

    Public ReadOnly Property PupilID_FirstName_Label() As String
        Get
            Dim strLabel As String = ""
            If Not UserGetLabelDsc("PupilID_FirstName", strLabel) Then
                strLabel = XperiosLanguage.GetLanguageString("FirstName", "First Name")
            End If
            Return strLabel
        End Get
    End Property

    Public ReadOnly Property PupilID_FirstName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_FirstName")
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleConditionFalse : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleConditionTrue : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotHandled : Select Case ViewMode
                        ' Hidden in View mode when the first name is Nothing or "". In edit modes
                        ' it always shows.
                        Case TortenixCoreEnums.ViewModeEnum.View : If PupilID_FirstName = "" Then Return False Else Return True
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

#End Region

#Region "Address"

    ''' <summary>
    ''' MaxLength in the attribute is the only length rule on this property. The getter itself does
    ''' not enforce or truncate to 50 characters.
    ''' </summary>
    <VSEditor("tblContact", "AddressLine1", MaxLength:=50)>
    Public ReadOnly Property PupilID_AddressLine1 As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(AddressLine1 Value)"
            If PupilID_PupilLK Is Nothing Then
                Return Nothing
            Else
                Return PupilID_PupilLK.AddressLine1
            End If
        End Get
    End Property

    Public ReadOnly Property PupilID_AddressLine1_Label() As String
        Get
            Dim strLabel As String = ""
            If Not UserGetLabelDsc("PupilID_AddressLine1", strLabel) Then
                strLabel = XperiosLanguage.GetLanguageString("AddressLine1", "Address Line 1")
            End If
            Return strLabel
        End Get
    End Property

    Public ReadOnly Property PupilID_AddressLine1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_AddressLine1")
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleConditionFalse : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleConditionTrue : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotHandled : Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View : If PupilID_AddressLine1 = "" Then Return False Else Return True
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblContact", "AddressLine2", MaxLength:=50)>
    Public ReadOnly Property PupilID_AddressLine2 As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(AddressLine2 Value)"
            If PupilID_PupilLK Is Nothing Then
                Return Nothing
            Else
                Return PupilID_PupilLK.AddressLine2
            End If
        End Get
    End Property

    Public ReadOnly Property PupilID_AddressLine2_Label() As String
        Get
            Dim strLabel As String = ""
            If Not UserGetLabelDsc("PupilID_AddressLine2", strLabel) Then
                strLabel = XperiosLanguage.GetLanguageString("AddressLine2", "Address Line 2")
            End If
            Return strLabel
        End Get
    End Property

    Public ReadOnly Property PupilID_AddressLine2_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_AddressLine2")
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleConditionFalse : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleConditionTrue : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotHandled : Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View : If PupilID_AddressLine2 = "" Then Return False Else Return True
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblContact", "Town", MaxLength:=50)>
    Public ReadOnly Property PupilID_Town As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Town Value)"
            If PupilID_PupilLK Is Nothing Then
                Return Nothing
            Else
                Return PupilID_PupilLK.Town
            End If
        End Get
    End Property

    Public ReadOnly Property PupilID_Town_Label() As String
        Get
            Dim strLabel As String = ""
            If Not UserGetLabelDsc("PupilID_Town", strLabel) Then
                strLabel = XperiosLanguage.GetLanguageString("Town", "Town")
            End If
            Return strLabel
        End Get
    End Property

    Public ReadOnly Property PupilID_Town_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_Town")
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleConditionFalse : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleConditionTrue : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotHandled : Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View : If PupilID_Town = "" Then Return False Else Return True
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblContact", "County", MaxLength:=50)>
    Public ReadOnly Property PupilID_County As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(County Value)"
            If PupilID_PupilLK Is Nothing Then
                Return Nothing
            Else
                Return PupilID_PupilLK.County
            End If
        End Get
    End Property

    Public ReadOnly Property PupilID_County_Label() As String
        Get
            Dim strLabel As String = ""
            If Not UserGetLabelDsc("PupilID_County", strLabel) Then
                strLabel = XperiosLanguage.GetLanguageString("County", "County")
            End If
            Return strLabel
        End Get
    End Property

    Public ReadOnly Property PupilID_County_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_County")
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleConditionFalse : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleConditionTrue : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotHandled : Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View : If PupilID_County = "" Then Return False Else Return True
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' The post code is passed through as stored. Format and casing are not checked here.
    ''' </summary>
    <VSEditor("tblContact", "PostCode", MaxLength:=10)>
    Public ReadOnly Property PupilID_PostCode As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(PostCode Value)"
            If PupilID_PupilLK Is Nothing Then
                Return Nothing
            Else
                Return PupilID_PupilLK.PostCode
            End If
        End Get
    End Property

    Public ReadOnly Property PupilID_PostCode_Label() As String
        Get
            Dim strLabel As String = ""
            If Not UserGetLabelDsc("PupilID_PostCode", strLabel) Then
                strLabel = XperiosLanguage.GetLanguageString("PostCode", "Post Code")
            End If
            Return strLabel
        End Get
    End Property

    Public ReadOnly Property PupilID_PostCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_PostCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleConditionFalse : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleConditionTrue : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotHandled : Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View : If PupilID_PostCode = "" Then Return False Else Return True
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Up to 3 characters, the same limit as NationalityCode.
    ''' </summary>
    <VSEditor("tblContact", "CountryCode", MaxLength:=3)>
    Public ReadOnly Property PupilID_CountryCode As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(CountryCode Value)"
            If PupilID_PupilLK Is Nothing Then
                Return Nothing
            Else
                Return PupilID_PupilLK.CountryCode
            End If
        End Get
    End Property

    Public ReadOnly Property PupilID_CountryCode_Label() As String
        Get
            Dim strLabel As String = ""
            If Not UserGetLabelDsc("PupilID_CountryCode", strLabel) Then
                strLabel = XperiosLanguage.GetLanguageString("CountryCode", "Country Code")
            End If
            Return strLabel
        End Get
    End Property

    Public ReadOnly Property PupilID_CountryCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_CountryCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleConditionFalse : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleConditionTrue : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotHandled : Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View : If PupilID_CountryCode = "" Then Return False Else Return True
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblContact", "Email", MaxLength:=100)>
    Public ReadOnly Property PupilID_Email As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Email Value)"
            If PupilID_PupilLK Is Nothing Then
                Return Nothing
            Else
                Return PupilID_PupilLK.Email
            End If
        End Get
    End Property

    Public ReadOnly Property PupilID_Email_Label() As String
        Get
            Dim strLabel As String = ""
            If Not UserGetLabelDsc("PupilID_Email", strLabel) Then
                strLabel = XperiosLanguage.GetLanguageString("Email", "Email")
            End If
            Return strLabel
        End Get
    End Property

    Public ReadOnly Property PupilID_Email_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_Email")
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleConditionFalse : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleConditionTrue : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotHandled : Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View : If PupilID_Email = "" Then Return False Else Return True
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblContact", "Mobile1", MaxLength:=20)>
    Public ReadOnly Property PupilID_Mobile1 As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Mobile1 Value)"
            If PupilID_PupilLK Is Nothing Then
                Return Nothing
            Else
                Return PupilID_PupilLK.Mobile1
            End If
        End Get
    End Property

    Public ReadOnly Property PupilID_Mobile1_Label() As String
        Get
            Dim strLabel As String = ""
            If Not UserGetLabelDsc("PupilID_Mobile1", strLabel) Then
                strLabel = XperiosLanguage.GetLanguageString("Mobile1", "Mobile 1")
            End If
            Return strLabel
        End Get
    End Property

    Public ReadOnly Property PupilID_Mobile1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_Mobile1")
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleConditionFalse : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleConditionTrue : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotHandled : Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View : If PupilID_Mobile1 = "" Then Return False Else Return True
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblContact", "LandLine1", MaxLength:=20)>
    Public ReadOnly Property PupilID_LandLine1 As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(LandLine1 Value)"
            If PupilID_PupilLK Is Nothing Then
                Return Nothing
            Else
                Return PupilID_PupilLK.LandLine1
            End If
        End Get
    End Property

    Public ReadOnly Property PupilID_LandLine1_Label() As String
        Get
            Dim strLabel As String = ""
            If Not UserGetLabelDsc("PupilID_LandLine1", strLabel) Then
                strLabel = XperiosLanguage.GetLanguageString("LandLine1", "Land Line 1")
            End If
            Return strLabel
        End Get
    End Property

    Public ReadOnly Property PupilID_LandLine1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_LandLine1")
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleConditionFalse : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleConditionTrue : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotHandled : Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View : If PupilID_LandLine1 = "" Then Return False Else Return True
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblContact", "ZendevioContactID")>
    Public ReadOnly Property PupilID_ZendevioContactID As Guid?
        Get
            ' As with the other Guid fields, the designer gets a fixed Guid so the field renders.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If PupilID_PupilLK Is Nothing Then
                Return Nothing
            Else
                Return PupilID_PupilLK.ZendevioContactID
            End If
        End Get
    End Property

    Public ReadOnly Property PupilID_ZendevioContactID_Label() As String
        Get
            Dim strLabel As String = ""
            If Not UserGetLabelDsc("PupilID_ZendevioContactID", strLabel) Then
                strLabel = XperiosLanguage.GetLanguageString("ZendevioContactID", "Zendevio Contact ID")
            End If
            Return strLabel
        End Get
    End Property

    Public ReadOnly Property PupilID_ZendevioContactID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_ZendevioContactID")
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleConditionFalse : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleConditionTrue : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotHandled : Select Case ViewMode
                        ' Shown in View mode whenever the ID has a value. The value itself is not
                        ' validated here.
                        Case TortenixCoreEnums.ViewModeEnum.View : If PupilID_ZendevioContactID Is Nothing Then Return False Else Return True
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblContact", "BlockAllCommunication")>
    Public ReadOnly Property PupilID_BlockAllCommunication As Boolean
        Get
            ' Design mode reports False before the lookup is touched, matching the no-pupil result
            ' below.
            If Bootstrapper.IsDesignMode Then Return False
            If PupilID_PupilLK Is Nothing Then
                ' With no linked pupil this reads as False. The screen cannot tell "not blocked"
                ' apart from "no pupil".
                Return False
            Else
                Return PupilID_PupilLK.BlockAllCommunication
            End If
        End Get
    End Property

    Public ReadOnly Property PupilID_BlockAllCommunication_Label() As String
        Get
            Dim strLabel As String = ""
            If Not UserGetLabelDsc("PupilID_BlockAllCommunication", strLabel) Then
                strLabel = XperiosLanguage.GetLanguageString("BlockAllCommunication", "Block All Communication")
            End If
            Return strLabel
        End Get
    End Property

    Public ReadOnly Property PupilID_BlockAllCommunication_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_BlockAllCommunication")
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleConditionFalse : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleConditionTrue : Return True
                ' This Select on ViewMode has no cases, so every mode reaches Return True when the
                ' hook leaves the field unhandled.
                Case TortenixCoreEnums.CheckVisibilityEnum.NotHandled : Select Case ViewMode
                    End Select
                    Return True
            End Select
            ' Only hook results other than VisibleConditionTrue and NotHandled hide this field.
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Archive comes from tblPupil, unlike the tblContact fields around it, and follows the same
    ''' design-mode and no-pupil rules as the other Boolean fields.
    ''' </summary>
    <VSEditor("tblPupil", "Archive")>
    Public ReadOnly Property PupilID_Archive As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            If PupilID_PupilLK Is Nothing Then
                Return False
            Else
                ' A missing pupil reads as not archived.
                Return PupilID_PupilLK.Archive
            End If
        End Get
    End Property

    ''' <summary>
    ''' The caption follows the same override-then-language order as the other labels. The override
    ''' key is "PupilID_Archive" and the language key is "Archive".
    ''' </summary>
    Public ReadOnly Property PupilID_Archive_Label() As String
        Get
            Dim strLabel As String = ""
            If Not UserGetLabelDsc("PupilID_Archive", strLabel) Then
                strLabel = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return strLabel
        End Get
    End Property

#End Region

#End Region

End Class
