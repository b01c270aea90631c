Imports Tortenix.Xperios.ViewModels
Imports Tortenix.Core
Imports Tortenix.Galsania.DataProxy
Imports Tortenix.Galsania.Shared.ViewModels
Imports Tortenix.Galsania.ViewModels


Namespace Global.Tortenix.Galsania.ViewModels
Partial Public Class AuditionApplicantViewModel

    Inherits PupilActivityViewModel
    ''' <summary>
    ''' Every field in this partial class follows one pattern: a value property, a caption and this
    ''' visibility check. UserCodeCheckVisibility picks the rule from the field name. No hides the
    ''' field and Yes shows it. NotEmpty hides it only in View mode when it has no value, so other
    ''' modes still offer the empty field for input.
    ''' </summary>
    Public ReadOnly Property PupilID_Town_Visible As Boolean
        Get
            ' The name passed here is the property name without the _Visible suffix. The Label and
            ' Formatted properties use the same name for their user overrides.
            Select Case UserCodeCheckVisibility("PupilID_Town")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.No
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Yes
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.NotEmpty
                    If Me.ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View Then
                        ' In Visual Basic, comparing a String to "" with = also treats Nothing as
                        ' equal. A pupil lookup that is not loaded therefore hides the field just
                        ' as a blank town does.
                        If PupilID_Town = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                ' Any result other than No, Yes or NotEmpty hides the field rather than showing
                ' it.
                Case Else
                    Return False
            End Select

        End Get
    End Property
    ''' <summary>
    ''' Contact fields carry tblContact and pupil fields carry tblPupil in this attribute, but every
    ''' value is read through the same PupilID_PupilLK object.
    ''' </summary>
    <VSEditor("tblContact", "County", MaxLength:=50)>
    Public ReadOnly Property PupilID_County As String
        Get
            ' In design mode no pupil is loaded, so a placeholder text is returned in place of the
            ' lookup's value.
            If Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return "(County Value)"
            Else
                ' The ?. operator yields Nothing instead of throwing when PupilID_PupilLK is not
                ' loaded.
                Return PupilID_PupilLK?.County
            End If
        End Get
    End Property
    Public ReadOnly Property PupilID_County_Label As String
        Get
            Dim s = ""
            ' When UserGetLabelDsc returns True, s is returned as it stands, so an override must
            ' have been written into s. Otherwise s stays "" until the translated caption replaces
            ' it.
            If Not UserGetLabelDsc("PupilID_County", s) Then
                ' The translation key is the field name without the PupilID_ prefix, and the
                ' second argument is the caption text passed alongside it.
                s = GalsaniaLanguage.GetLanguageString("County", "County")
            End If
            Return s
        End Get
    End Property
    Public ReadOnly Property PupilID_County_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_County")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.No
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Yes
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.NotEmpty
                    If Me.ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View Then
                        If PupilID_County = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select

        End Get
    End Property
    <VSEditor("tblContact", "PostCode", MaxLength:=10)>
    Public ReadOnly Property PupilID_PostCode As String
        Get
            If Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return "(PostCode Value)"
            Else
                Return PupilID_PupilLK?.PostCode
            End If
        End Get
    End Property
    Public ReadOnly Property PupilID_PostCode_Label As String
        Get
            Dim s = ""
            If Not UserGetLabelDsc("PupilID_PostCode", s) Then
                s = GalsaniaLanguage.GetLanguageString("PostCode", "Post Code")
            End If
            Return s
        End Get
    End Property
    Public ReadOnly Property PupilID_PostCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_PostCode")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.No
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Yes
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.NotEmpty
                    If Me.ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View Then
                        If PupilID_PostCode = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select

        End Get
    End Property
    <VSEditor("tblContact", "CountryCode", MaxLength:=3)>
    Public ReadOnly Property PupilID_CountryCode As String
        Get
            If Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return "(CountryCode Value)"
            Else
                Return PupilID_PupilLK?.CountryCode
            End If
        End Get
    End Property
    Public ReadOnly Property PupilID_CountryCode_Label As String
        Get
            Dim s = ""
            If Not UserGetLabelDsc("PupilID_CountryCode", s) Then
                s = GalsaniaLanguage.GetLanguageString("CountryCode", "Country Code")
            End If
            Return s
        End Get
    End Property
    Public ReadOnly Property PupilID_CountryCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_CountryCode")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.No
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Yes
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.NotEmpty
                    If Me.ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View Then
                        If PupilID_CountryCode = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select

        End Get
    End Property
    <VSEditor("tblContact", "Email", MaxLength:=100)>
    Public ReadOnly Property PupilID_Email As String
        Get
            If Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return "(Email Value)"
            Else
                Return PupilID_PupilLK?.Email
            End If
        End Get
    End Property
    Public ReadOnly Property PupilID_Email_Label As String
        Get
            Dim s = ""
            If Not UserGetLabelDsc("PupilID_Email", s) Then
                s = GalsaniaLanguage.GetLanguageString("Email", "Email")
            End If
            Return s
        End Get
    End Property
    Public ReadOnly Property PupilID_Email_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_Email")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.No
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Yes
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.NotEmpty
                    If Me.ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View Then
                        If PupilID_Email = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select

        End Get
    End Property
    <VSEditor("tblContact", "Mobile1", MaxLength:=20)>
    Public ReadOnly Property PupilID_Mobile1 As String
        Get
            If Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return "(Mobile1 Value)"
            Else
                Return PupilID_PupilLK?.Mobile1
            End If
        End Get
    End Property
    Public ReadOnly Property PupilID_Mobile1_Label As String
        Get
            Dim s = ""
            If Not UserGetLabelDsc("PupilID_Mobile1", s) Then
                s = GalsaniaLanguage.GetLanguageString("Mobile1", "Mobile 1")
            End If
            Return s
        End Get
    End Property
    Public ReadOnly Property PupilID_Mobile1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_Mobile1")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.No
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Yes
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.NotEmpty
                    If Me.ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View Then
                        If PupilID_Mobile1 = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select

        End Get
    End Property
    <VSEditor("tblContact", "LandLine1", MaxLength:=20)>
    Public ReadOnly Property PupilID_LandLine1 As String
        Get
            If Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return "(LandLine1 Value)"
            Else
                Return PupilID_PupilLK?.LandLine1
            End If
        End Get
    End Property
    Public ReadOnly Property PupilID_LandLine1_Label As String
        Get
            Dim s = ""
            If Not UserGetLabelDsc("PupilID_LandLine1", s) Then
                s = GalsaniaLanguage.GetLanguageString("LandLine1", "Land Line 1")
            End If
            Return s
        End Get
    End Property
    Public ReadOnly Property PupilID_LandLine1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_LandLine1")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.No
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Yes
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.NotEmpty
                    If Me.ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View Then
                        If PupilID_LandLine1 = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select

        End Get
    End Property
    <VSEditor("tblContact", "ZendevioContactID")>
    Public ReadOnly Property PupilID_ZendevioContactID As Guid?
        Get
            If Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return PupilID_PupilLK?.ZendevioContactID
            End If
        End Get
    End Property
    Public ReadOnly Property PupilID_ZendevioContactID_Label As String
        Get
            Dim s = ""
            If Not UserGetLabelDsc("PupilID_ZendevioContactID", s) Then
                s = GalsaniaLanguage.GetLanguageString("ZendevioContactID", "Zendevio Contact ID")
            End If
            Return s
        End Get
    End Property
    Public ReadOnly Property PupilID_ZendevioContactID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_ZendevioContactID")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.No
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Yes
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.NotEmpty
                    If Me.ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View Then
                        ' The value is a nullable Guid, so emptiness means Nothing and the check
                        ' uses Is Nothing rather than comparing to "".
                        If PupilID_ZendevioContactID Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select

        End Get
    End Property
    <VSEditor("tblContact", "BlockAllCommunication")>
    Public ReadOnly Property PupilID_BlockAllCommunication As Boolean
        Get
            If Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return False
            Else
                Return PupilID_PupilLK?.BlockAllCommunication
            End If
        End Get
    End Property
    Public ReadOnly Property PupilID_BlockAllCommunication_Label As String
        Get
            Dim s = ""
            If Not UserGetLabelDsc("PupilID_BlockAllCommunication", s) Then
                s = GalsaniaLanguage.GetLanguageString("BlockAllCommunication", "Block All Communication")
            End If
            Return s
        End Get
    End Property
    Public ReadOnly Property PupilID_BlockAllCommunication_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_BlockAllCommunication")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.No
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Yes
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.NotEmpty
                    ' A Boolean always holds a value, so NotEmpty has nothing to test here and the
                    ' field is shown in every view mode.
                    If Me.ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View Then

                    End If
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property
    <VSEditor("tblPupil", "Archive")>
    Public ReadOnly Property PupilID_Archive As Boolean
        Get
            If Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return False
            Else
                Return PupilID_PupilLK?.Archive
            End If
        End Get
    End Property
    Public ReadOnly Property PupilID_Archive_Label As String
        Get
            Dim s = ""
            If Not UserGetLabelDsc("PupilID_Archive", s) Then
                s = GalsaniaLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return s
        End Get
    End Property
    Public ReadOnly Property PupilID_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_Archive")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.No
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Yes
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.NotEmpty
                    ' As with BlockAllCommunication, NotEmpty on this Boolean flag shows the field
                    ' in all modes.
                    If Me.ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View Then

                    End If
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property
    <VSEditor("tblPupil", "Contact2IncludeInCorrespondence")>
    Public ReadOnly Property PupilID_Contact2IncludeInCorrespondence As Boolean
        Get
            If Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return False
            Else
                Return PupilID_PupilLK?.Contact2IncludeInCorrespondence
            End If
        End Get
    End Property
    Public ReadOnly Property PupilID_Contact2IncludeInCorrespondence_Label As String
        Get
            Dim s = ""
            If Not UserGetLabelDsc("PupilID_Contact2IncludeInCorrespondence", s) Then
                s = GalsaniaLanguage.GetLanguageString("Contact2IncludeInCorrespondence", "Contact 2Include In Correspondence")
            End If
            Return s
        End Get
    End Property
    Public ReadOnly Property PupilID_Contact2IncludeInCorrespondence_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_Contact2IncludeInCorrespondence")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.No
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Yes
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.NotEmpty
                    If Me.ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View Then

                    End If
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property
    <VSEditor("tblPupil", "MatureStudent")>
    Public ReadOnly Property PupilID_MatureStudent As Boolean
        Get
            If Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return False
            Else
                Return PupilID_PupilLK?.MatureStudent
            End If
        End Get
    End Property
    Public ReadOnly Property PupilID_MatureStudent_Label As String
        Get
            Dim s = ""
            If Not UserGetLabelDsc("PupilID_MatureStudent", s) Then
                s = GalsaniaLanguage.GetLanguageString("MatureStudent", "Mature Student")
            End If
            Return s
        End Get
    End Property
    Public ReadOnly Property PupilID_MatureStudent_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_MatureStudent")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.No
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Yes
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.NotEmpty
                    If Me.ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View Then

                    End If
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property
    <VSEditor("tblPupil", "Pronouns", MaxLength:=30)>
    Public ReadOnly Property PupilID_Pronouns As String
        Get
            If Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return "(Pronouns Value)"
            Else
                ' Free-text field limited to 30 characters by the attribute; NotEmpty in its
                ' visibility check treats Nothing and "" alike.
                Return PupilID_PupilLK?.Pronouns
            End If
        End Get
    End Property
    Public ReadOnly Property PupilID_Pronouns_Label As String
        Get
            Dim s = ""
            If Not UserGetLabelDsc("PupilID_Pronouns", s) Then
                s = GalsaniaLanguage.GetLanguageString("Pronouns", "Pronouns")
            End If
            Return s
        End Get
    End Property
    Public ReadOnly Property PupilID_Pronouns_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_Pronouns")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.No
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Yes
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.NotEmpty
                    If Me.ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View Then
                        If PupilID_Pronouns = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select

        End Get
    End Property
    <VSEditor("tblPupil", "GenderSelfIdentify", MaxLength:=30)>
    Public ReadOnly Property PupilID_GenderSelfIdentify As String
        Get
            If Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return "(GenderSelfIdentify Value)"
            Else
                Return PupilID_PupilLK?.GenderSelfIdentify
            End If
        End Get
    End Property
    Public ReadOnly Property PupilID_GenderSelfIdentify_Label As String
        Get
            Dim s = ""
            If Not UserGetLabelDsc("PupilID_GenderSelfIdentify", s) Then
                s = GalsaniaLanguage.GetLanguageString("GenderSelfIdentify", "Gender Self Identify")
            End If
            Return s
        End Get
    End Property
    Public ReadOnly Property PupilID_GenderSelfIdentify_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_GenderSelfIdentify")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.No
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Yes
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.NotEmpty
                    If Me.ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View Then
                        If PupilID_GenderSelfIdentify = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select

        End Get
    End Property
    <VSEditor("tblPupil", "EthnicitySelfIdentify", MaxLength:=30)>
    Public ReadOnly Property PupilID_EthnicitySelfIdentify As String
        Get
            If Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return "(EthnicitySelfIdentify Value)"
            Else
                Return PupilID_PupilLK?.EthnicitySelfIdentify
            End If
        End Get
    End Property
    Public ReadOnly Property PupilID_EthnicitySelfIdentify_Label As String
        Get
            Dim s = ""
            If Not UserGetLabelDsc("PupilID_EthnicitySelfIdentify", s) Then
                s = GalsaniaLanguage.GetLanguageString("EthnicitySelfIdentify", "Ethnicity Self Identify")
            End If
            Return s
        End Get
    End Property
    Public ReadOnly Property PupilID_EthnicitySelfIdentify_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_EthnicitySelfIdentify")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.No
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Yes
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.NotEmpty
                    If Me.ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View Then
                        If PupilID_EthnicitySelfIdentify = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select

        End Get
    End Property
    <VSEditor("tblPupil", "FSM")>
    Public ReadOnly Property PupilID_FSM As Boolean
        Get
            If Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return False
            Else
                ' The Boolean flags read from the lookup here have no empty state of their own, so
                ' their visibility depends only on the user rule.
                Return PupilID_PupilLK?.FSM
            End If
        End Get
    End Property
    Public ReadOnly Property PupilID_FSM_Label As String
        Get
            Dim s = ""
            If Not UserGetLabelDsc("PupilID_FSM", s) Then
                s = GalsaniaLanguage.GetLanguageString("FSM", "FSM")
            End If
            Return s
        End Get
    End Property
    Public ReadOnly Property PupilID_FSM_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_FSM")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.No
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Yes
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.NotEmpty
                    ' Boolean flag, so NotEmpty always shows the field, the same as Yes.
                    If Me.ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View Then

                    End If
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property
    <VSEditor("tblPupil", "PupilPremium")>
    Public ReadOnly Property PupilID_PupilPremium As Boolean
        Get
            If Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return False
            Else
                Return PupilID_PupilLK?.PupilPremium
            End If
        End Get
    End Property
    Public ReadOnly Property PupilID_PupilPremium_Label As String
        Get
            Dim s = ""
            If Not UserGetLabelDsc("PupilID_PupilPremium", s) Then
                s = GalsaniaLanguage.GetLanguageString("PupilPremium", "Pupil Premium")
            End If
            Return s
        End Get
    End Property
    Public ReadOnly Property PupilID_PupilPremium_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_PupilPremium")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.No
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Yes
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.NotEmpty
                    If Me.ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View Then

                    End If
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property
    <VSEditor("tblPupil", "ConsentDate1")>
    Public ReadOnly Property PupilID_ConsentDate1 As Date?
        Get
            If Core.ViewModels.Bootstrapper.IsDesignMode Then
                ' The designer shows this placeholder date through the Formatted property in
                ' dd-MMM-yy form.
                Return CDate("01-Jan-2000")
            Else
                Return PupilID_PupilLK?.ConsentDate1
            End If
        End Get
    End Property
    ''' <summary>
    ''' Display text for the first consent date: a user format if one exists, otherwise dd-MMM-yy,
    ''' or "" when there is no date.
    ''' </summary>
    Public ReadOnly Property PupilID_ConsentDate1_Formatted As String
        Get
            Dim s = ""
            ' A user-supplied format wins outright and is used even when the date is Nothing.
            ' Without one, a missing date leaves the text as "".
            If Not UserGetFormattedValue("PupilID_ConsentDate1", s) Then
                If PupilID_ConsentDate1 IsNot Nothing Then
                    ' Formats with the UI culture rather than CurrentCulture, so the month
                    ' abbreviation follows the display language. For example, 1 January 2000 with
                    ' an English UI gives "01-Jan-00". Only two digits of the year are kept.
                    s = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", PupilID_ConsentDate1)
                End If
            End If
            Return s
        End Get
    End Property
    Public ReadOnly Property PupilID_ConsentDate1_Label As String
        Get
            Dim s = ""
            If Not UserGetLabelDsc("PupilID_ConsentDate1", s) Then
                s = GalsaniaLanguage.GetLanguageString("ConsentDate1", "Consent Date 1")
            End If
            Return s
        End Get
    End Property
    Public ReadOnly Property PupilID_ConsentDate1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_ConsentDate1")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.No
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Yes
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.NotEmpty
                    If Me.ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View Then
                        ' The consent date is nullable, so NotEmpty hides it in View mode only
                        ' when no date is recorded.
                        If PupilID_ConsentDate1 Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select

        End Get
    End Property
    <VSEditor("tblPupil", "ConsentDate2")>
    Public ReadOnly Property PupilID_ConsentDate2 As Date?
        Get
            If Core.ViewModels.Bootstrapper.IsDesignMode Then
                ' Design-mode placeholder, the same as ConsentDate1.
                Return CDate("01-Jan-2000")
            Else
                Return PupilID_PupilLK?.ConsentDate2
            End If
        End Get
    End Property
    ''' <summary>
    ''' Same rules as ConsentDate1_Formatted: a user format first, then dd-MMM-yy in the UI culture,
    ''' and "" for a missing date.
    ''' </summary>
    Public ReadOnly Property PupilID_ConsentDate2_Formatted As String
        Get
            Dim s = ""
            If Not UserGetFormattedValue("PupilID_ConsentDate2", s) Then
                If PupilID_ConsentDate2 IsNot Nothing Then
                    s = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", PupilID_ConsentDate2)
                End If
            End If
            Return s
        End Get
    End Property
    Public ReadOnly Property PupilID_ConsentDate2_Label As String
        Get
            Dim s = ""
            If Not UserGetLabelDsc("PupilID_ConsentDate2", s) Then
                s = GalsaniaLanguage.GetLanguageString("ConsentDate2", "Consent Date 2")
            End If
            Return s
        End Get
    End Property

End Class
End Namespace
