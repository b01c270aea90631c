' Exposes display properties for the users behind the created-by and authorised-by audit fields,
' read through the lookups CreatedBy_UserLK and AuthorisedBy_UserLK. Each user attribute has up to
' three properties: a value, a label and a visibility flag. Value getters return a placeholder in
' design mode and otherwise read the lookup with the null-conditional operator. Labels prefer a
' user-defined description and fall back to a language string with an English default. Visibility
' first asks UserCodeCheckVisibility; only when that returns Notspecified does ViewMode matter,
' and in Detailed view the visibility flag calls the matching value getter to hide empty fields.
Partial Public Class DLAdjustmentViewModel
       Inherits ContactLedgerViewModel
#Region "AUDIT:Created By/User"

       'CreatedBy_xxx is used to display the attributes of the CreatedByID user
       Public ReadOnly Property CreatedBy_LicenceAllocated_Visible As Boolean
           Get
               ' Only UserCodeCheckVisibility decides this flag's visibility. The Notspecified
               ' branch never checks a value, so it returns True in every ViewMode.
               Select Case Me.UserCodeCheckVisibility("CreatedBy_LicenceAllocated")
                   Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                   Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                   Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                       Select Case Me.ViewMode
                           ' This inner Select has only Case Else, so ViewMode is read here but
                           ' never changes the result.
                           Case Else : Return True
                       End Select
                   ' Any CheckVisibilityEnum result other than Hide, Show or Notspecified falls
                   ' through to hidden. A new enum member would therefore hide the field until a
                   ' case is added for it.
                   Case Else : Return False
               End Select
           End Get
       End Property

       ''' <summary>
       ''' The attribute pairs this property with table tblUser, column Theme and a 50-character
       ''' maximum. The getter itself does no length check.
       ''' </summary>
       <Core.VSEditor("tblUser", "Theme", MaxLength:=50)>
       Public ReadOnly Property CreatedBy_Theme As String
           Get
               ' In design mode the getter returns a fixed placeholder and never reads the lookup.
               ' The designer then shows text, and the Detailed visibility test below sees a
               ' non-empty value.
               If Bootstrapper.IsDesignMode Then Return "(Theme Value)"
               ' The null-conditional returns Nothing when CreatedBy_UserLK is Nothing. A missing
               ' user therefore reads as an empty theme and does not throw.
               Return Me.CreatedBy_UserLK?.Theme
           End Get
       End Property
       Public ReadOnly Property CreatedBy_Theme_Label As String
           Get
               ' r starts empty. If UserGetLabelDsc returns True, r is returned as that call left
               ' it; otherwise r is replaced by the language string for key "Theme", with "Theme"
               ' passed as the default text.
               Dim r As String = "" : If Not Me.UserGetLabelDsc("CreatedBy_Theme", r) Then r = Core.XperiosLanguage.GetLanguageString("Theme", "Theme")
               Return r
           End Get
       End Property
       Public ReadOnly Property CreatedBy_Theme_Visible As Boolean
           Get
               ' Visibility is decided in two stages. An explicit Hide or Show wins outright, and
               ' only Notspecified falls through to the view-mode rule.
               Select Case Me.UserCodeCheckVisibility("CreatedBy_Theme")
                   Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                   Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                   Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                       Select Case Me.ViewMode
                           ' In Detailed view an empty theme is hidden. VB's string = treats
                           ' Nothing as equal to "", so a blank theme and a missing
                           ' CreatedBy_UserLK both return False. Any other view mode shows the
                           ' field.
                           Case Core.TortenixCoreEnums.ViewModeEnum.Detailed : If Me.CreatedBy_Theme = "" Then Return False Else Return True
                           Case Else : Return True
                       End Select
                   Case Else : Return False
               End Select
           End Get
       End Property


       ''' <summary>
       ''' The section is about the created-by user, but the attribute names tblContact, column
       ''' WorkEmail, with a 100-character limit. The value still comes from CreatedBy_UserLK.
       ''' </summary>
       <Core.VSEditor("tblContact", "WorkEmail", MaxLength:=100)>
       Public ReadOnly Property CreatedBy_WorkEmail As String
           Get
               If Bootstrapper.IsDesignMode Then Return "(WorkEmail Value)"
               ' The result is Nothing whenever the lookup is absent. The visibility check below
               ' treats that the same as an empty string.
               Return Me.CreatedBy_UserLK?.WorkEmail
           End Get
       End Property
       Public ReadOnly Property CreatedBy_WorkEmail_Label As String
           Get
               ' The language key "WorkEmail" and its default "Work Email" differ only by spacing.
               ' If no translation exists for the key, the spaced English text is shown.
               Dim r As String = "" : If Not Me.UserGetLabelDsc("CreatedBy_WorkEmail", r) Then r = Core.XperiosLanguage.GetLanguageString("WorkEmail", "Work Email")
               Return r
           End Get
       End Property
       Public ReadOnly Property CreatedBy_WorkEmail_Visible As Boolean
           Get
               Select Case Me.UserCodeCheckVisibility("CreatedBy_WorkEmail")
                   Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                   Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                   Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                       Select Case Me.ViewMode
                           ' This line calls the CreatedBy_WorkEmail getter, including its
                           ' design-mode check. In the designer this branch therefore sees the
                           ' placeholder and returns True.
                           Case Core.TortenixCoreEnums.ViewModeEnum.Detailed : If Me.CreatedBy_WorkEmail = "" Then Return False Else Return True
                           Case Else : Return True
                       End Select
                   Case Else : Return False
               End Select
           End Get
       End Property


       <Core.VSEditor("tblContact", "Email", MaxLength:=100)>
       Public ReadOnly Property CreatedBy_Email As String
           Get
               If Bootstrapper.IsDesignMode Then Return "(Email Value)"
               ' Reads the created-by user's Email from the lookup, or returns Nothing when
               ' CreatedBy_UserLK has not been set.
               Return Me.CreatedBy_UserLK?.Email
           End Get
       End Property
       Public ReadOnly Property CreatedBy_Email_Label As String
           Get
               ' If UserGetLabelDsc finds a user-defined description for "CreatedBy_Email", that
               ' description replaces the default "Email" label.
               Dim r As String = "" : If Not Me.UserGetLabelDsc("CreatedBy_Email", r) Then r = Core.XperiosLanguage.GetLanguageString("Email", "Email")
               Return r
           End Get
       End Property
       Public ReadOnly Property CreatedBy_Email_Visible As Boolean
           Get
               Select Case Me.UserCodeCheckVisibility("CreatedBy_Email")
                   Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                   Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                   Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                       Select Case Me.ViewMode
                           ' Example: in Detailed view with CreatedBy_UserLK set but Email blank,
                           ' "" = "" is True, so the field is hidden. In any non-Detailed view the
                           ' same data shows an empty field.
                           Case Core.TortenixCoreEnums.ViewModeEnum.Detailed : If Me.CreatedBy_Email = "" Then Return False Else Return True
                           Case Else : Return True
                       End Select
                   Case Else : Return False
               End Select
           End Get
       End Property


       ''' <summary>
       ''' Title has a 10-character limit, the shortest text limit among the created-by attributes.
       ''' </summary>
       <Core.VSEditor("tblContact", "Title", MaxLength:=10)>
       Public ReadOnly Property CreatedBy_Title As String
           Get
               If Bootstrapper.IsDesignMode Then Return "(Title Value)"
               ' Returns Nothing when there is no created-by lookup, which hides the field in
               ' Detailed view.
               Return Me.CreatedBy_UserLK?.Title
           End Get
       End Property
       Public ReadOnly Property CreatedBy_Title_Label As String
           Get
               Dim r As String = "" : If Not Me.UserGetLabelDsc("CreatedBy_Title", r) Then r = Core.XperiosLanguage.GetLanguageString("Title", "Title")
               Return r
           End Get
       End Property
       Public ReadOnly Property CreatedBy_Title_Visible As Boolean
           Get
               Select Case Me.UserCodeCheckVisibility("CreatedBy_Title")
                   Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                   Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                   Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                       Select Case Me.ViewMode
                           ' The rule is the same as for the other text fields: hidden only when
                           ' ViewMode is Detailed and the title is Nothing or "".
                           Case Core.TortenixCoreEnums.ViewModeEnum.Detailed : If Me.CreatedBy_Title = "" Then Return False Else Return True
                           Case Else : Return True
                       End Select
                   Case Else : Return False
               End Select
           End Get
       End Property


       ''' <summary>
       ''' FirstName and LastName share a 30-character limit on tblContact.
       ''' </summary>
       <Core.VSEditor("tblContact", "FirstName", MaxLength:=30)>
       Public ReadOnly Property CreatedBy_FirstName As String
           Get
               If Bootstrapper.IsDesignMode Then Return "(FirstName Value)"
               Return Me.CreatedBy_UserLK?.FirstName
           End Get
       End Property
       Public ReadOnly Property CreatedBy_FirstName_Label As String
           Get
               ' The fallback label is the language string for key "FirstName", with "First Name"
               ' as the default.
               Dim r As String = "" : If Not Me.UserGetLabelDsc("CreatedBy_FirstName", r) Then r = Core.XperiosLanguage.GetLanguageString("FirstName", "First Name")
               Return r
           End Get
       End Property
       Public ReadOnly Property CreatedBy_FirstName_Visible As Boolean
           Get
               Select Case Me.UserCodeCheckVisibility("CreatedBy_FirstName")
                   Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                   Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                   Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                       Select Case Me.ViewMode
                           ' A first name that is Nothing or "" is hidden only in Detailed view.
                           ' Hide and Show from UserCodeCheckVisibility have already returned
                           ' before this point.
                           Case Core.TortenixCoreEnums.ViewModeEnum.Detailed : If Me.CreatedBy_FirstName = "" Then Return False Else Return True
                           Case Else : Return True
                       End Select
                   Case Else : Return False
               End Select
           End Get
       End Property


       <Core.VSEditor("tblContact", "LastName", MaxLength:=30)>
       Public ReadOnly Property CreatedBy_LastName As String
           Get
               If Bootstrapper.IsDesignMode Then Return "(LastName Value)"
               ' Uses the same null-conditional read as the other created-by fields, so an unset
               ' lookup yields Nothing.
               Return Me.CreatedBy_UserLK?.LastName
           End Get
       End Property
       Public ReadOnly Property CreatedBy_LastName_Label As String
           Get
               Dim r As String = "" : If Not Me.UserGetLabelDsc("CreatedBy_LastName", r) Then r = Core.XperiosLanguage.GetLanguageString("LastName", "Last Name")
               Return r
           End Get
       End Property
       Public ReadOnly Property CreatedBy_LastName_Visible As Boolean
           Get
               Select Case Me.UserCodeCheckVisibility("CreatedBy_LastName")
                   Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                   Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                   Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                       Select Case Me.ViewMode
                           ' In Detailed view an empty last name is hidden; all other modes show
                           ' it.
                           Case Core.TortenixCoreEnums.ViewModeEnum.Detailed : If Me.CreatedBy_LastName = "" Then Return False Else Return True
                           Case Else : Return True
                       End Select
                   Case Else : Return False
               End Select
           End Get
       End Property


       ''' <summary>
       ''' Mobile1 is limited to 20 characters.
       ''' </summary>
       <Core.VSEditor("tblContact", "Mobile1", MaxLength:=20)>
       Public ReadOnly Property CreatedBy_Mobile1 As String
           Get
               If Bootstrapper.IsDesignMode Then Return "(Mobile1 Value)"
               Return Me.CreatedBy_UserLK?.Mobile1
           End Get
       End Property
       Public ReadOnly Property CreatedBy_Mobile1_Label As String
           Get
               ' The default label text "Mobile 1" is used when neither a user description nor a
               ' translation for "Mobile1" exists.
               Dim r As String = "" : If Not Me.UserGetLabelDsc("CreatedBy_Mobile1", r) Then r = Core.XperiosLanguage.GetLanguageString("Mobile1", "Mobile 1")
               Return r
           End Get
       End Property
       Public ReadOnly Property CreatedBy_Mobile1_Visible As Boolean
           Get
               Select Case Me.UserCodeCheckVisibility("CreatedBy_Mobile1")
                   Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                   Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                   Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                       Select Case Me.ViewMode
                           ' An unset or blank mobile number hides the field in Detailed view
                           ' only.
                           Case Core.TortenixCoreEnums.ViewModeEnum.Detailed : If Me.CreatedBy_Mobile1 = "" Then Return False Else Return True
                           Case Else : Return True
                       End Select
                   Case Else : Return False
               End Select
           End Get
       End Property


       ''' <summary>
       ''' This attribute has no MaxLength, unlike the string fields; the value is a nullable Guid.
       ''' </summary>
       <Core.VSEditor("tblContact", "ZendevioContactID")>
       Public ReadOnly Property CreatedBy_ZendevioContactID As Guid?
           Get
               ' Design mode returns a fixed parsed Guid instead of Nothing, so the Detailed
               ' visibility test treats the field as present in the designer.
               If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
               ' Returns Nothing when CreatedBy_UserLK is Nothing.
               Return Me.CreatedBy_UserLK?.ZendevioContactID
           End Get
       End Property
       Public ReadOnly Property CreatedBy_ZendevioContactID_Label As String
           Get
               Dim r As String = "" : If Not Me.UserGetLabelDsc("CreatedBy_ZendevioContactID", r) Then r = Core.XperiosLanguage.GetLanguageString("ZendevioContactID", "Zendevio Contact ID")
               Return r
           End Get
       End Property
       Public ReadOnly Property CreatedBy_ZendevioContactID_Visible As Boolean
           Get
               Select Case Me.UserCodeCheckVisibility("CreatedBy_ZendevioContactID")
                   Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                   Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                   Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                       Select Case Me.ViewMode
                           ' A Guid? has no empty-string form, so the Detailed test checks Is
                           ' Nothing. Any Guid value counts as present and is shown.
                           Case Core.TortenixCoreEnums.ViewModeEnum.Detailed : If Me.CreatedBy_ZendevioContactID Is Nothing Then Return False Else Return True
                           Case Else : Return True
                       End Select
                   Case Else : Return False
               End Select
           End Get
       End Property


       <Core.VSEditor("tblContact", "BlockAllCommunication")>
       Public ReadOnly Property CreatedBy_BlockAllCommunication As Boolean
           Get
               ' Design mode returns False and does not read the lookup.
               If Bootstrapper.IsDesignMode Then Return False
               ' The flag comes straight from the created-by lookup. This line lacks the Me.
               ' qualifier the other getters use, but it reads the same member.
               Return CreatedBy_UserLK?.BlockAllCommunication
           End Get
       End Property
       Public ReadOnly Property CreatedBy_BlockAllCommunication_Label As String
           Get
               Dim r As String = "" : If Not Me.UserGetLabelDsc("CreatedBy_BlockAllCommunication", r) Then r = Core.XperiosLanguage.GetLanguageString("BlockAllCommunication", "Block All Communication")
               Return r
           End Get
       End Property
       Public ReadOnly Property CreatedBy_BlockAllCommunication_Visible As Boolean
           Get
               Select Case Me.UserCodeCheckVisibility("CreatedBy_BlockAllCommunication")
                   Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                   Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                   Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                       Select Case Me.ViewMode
                           ' Like the licence flag, this Boolean skips the Detailed emptiness
                           ' test. Notspecified shows it in every ViewMode.
                           Case Else : Return True
                       End Select
                   Case Else : Return False
               End Select
           End Get
       End Property

       ''' <summary>
       ''' Archive visibility follows the same Hide/Show rule, and a Notspecified result shows it in
       ''' every ViewMode.
       ''' </summary>
       Public ReadOnly Property CreatedBy_Archive_Visible As Boolean
           Get
               Select Case Me.UserCodeCheckVisibility("CreatedBy_Archive")
                   Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                   Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                   Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                       Select Case Me.ViewMode
                           Case Else : Return True
                       End Select
                   Case Else : Return False
               End Select
           End Get
       End Property
       Public ReadOnly Property CreatedBy_Archive_Label As String
           Get
               ' If no user-defined description exists, the label falls back to the language key
               ' "Archive", with default "Archive".
               Dim r As String = "" : If Not Me.UserGetLabelDsc("CreatedBy_Archive", r) Then r = Core.XperiosLanguage.GetLanguageString("Archive", "Archive")
               Return r
           End Get
       End Property
#End Region
#Region "AUDIT:Authorised By/User"

       'AuthorisedBy_xxx is used to display the attributes of the Authorised By/User
       <Core.VSEditor("tblUser", "EmailSignature", MaxLength:=10000)>
       Public ReadOnly Property AuthorisedBy_EmailSignature As String
           Get
               ' EmailSignature has a 10000-character limit on tblUser, the largest limit in this
               ' class. The design-mode placeholder keeps the designer from reading the lookup.
               If Bootstrapper.IsDesignMode Then Return "(EmailSignature Value)"
               ' Returns Nothing when AuthorisedBy_UserLK is Nothing, for example when no
               ' authorising user is set.
               Return Me.AuthorisedBy_UserLK?.EmailSignature
           End Get
       End Property
       Public ReadOnly Property AuthorisedBy_EmailSignature_Label As String
           Get
               ' Label lookup first tries "AuthorisedBy_EmailSignature", then the shared
               ' "EmailSignature" language key with default "Email Signature".
               Dim r As String = "" : If Not Me.UserGetLabelDsc("AuthorisedBy_EmailSignature", r) Then r = Core.XperiosLanguage.GetLanguageString("EmailSignature", "Email Signature")
               Return r
           End Get
       End Property
       Public ReadOnly Property AuthorisedBy_EmailSignature_Visible As Boolean
           Get
               Select Case Me.UserCodeCheckVisibility("AuthorisedBy_EmailSignature")
                   Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                   Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                   Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                       Select Case Me.ViewMode
                           ' An empty or missing signature is hidden only in Detailed view. VB's =
                           ' comparison treats Nothing as "".
                           Case Core.TortenixCoreEnums.ViewModeEnum.Detailed : If Me.AuthorisedBy_EmailSignature = "" Then Return False Else Return True
                           Case Else : Return True
                       End Select
                   Case Else : Return False
               End Select
           End Get
       End Property


       <Core.VSEditor("tblUser", "LicenceAllocated")>
       Public ReadOnly Property AuthorisedBy_LicenceAllocated As Boolean
           Get
               ' Design mode returns False for the licence flag.
               If Bootstrapper.IsDesignMode Then Return False
               ' Reads LicenceAllocated from the authorising user's lookup.
               Return Me.AuthorisedBy_UserLK?.LicenceAllocated
           End Get
       End Property
       Public ReadOnly Property AuthorisedBy_LicenceAllocated_Label As String
           Get
               ' The language key "LicenceAllocated" is shared with the created-by licence label,
               ' so one translation serves both.
               Dim r As String = "" : If Not Me.UserGetLabelDsc("AuthorisedBy_LicenceAllocated", r) Then r = Core.XperiosLanguage.GetLanguageString("LicenceAllocated", "Licence Allocated")
               Return r
           End Get
       End Property
       Public ReadOnly Property AuthorisedBy_LicenceAllocated_Visible As Boolean
           Get
               Select Case Me.UserCodeCheckVisibility("AuthorisedBy_LicenceAllocated")
                   Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                   Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                   Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                       Select Case Me.ViewMode
                           ' Boolean flag with no emptiness check: Notspecified makes it visible
                           ' in every ViewMode.
                           Case Else : Return True
                       End Select
                   Case Else : Return False
               End Select
           End Get
       End Property


       <Core.VSEditor("tblUser", "Theme", MaxLength:=50)>
       Public ReadOnly Property AuthorisedBy_Theme As String
           Get
               If Bootstrapper.IsDesignMode Then Return "(Theme Value)"
               ' Same pattern as CreatedBy_Theme, but reading from AuthorisedBy_UserLK.
               Return Me.AuthorisedBy_UserLK?.Theme
           End Get
       End Property
       Public ReadOnly Property AuthorisedBy_Theme_Label As String
           Get
               ' Falls back to the "Theme" language key, the same key the created-by label uses.
               Dim r As String = "" : If Not Me.UserGetLabelDsc("AuthorisedBy_Theme", r) Then r = Core.XperiosLanguage.GetLanguageString("Theme", "Theme")
               Return r
           End Get
       End Property
       Public ReadOnly Property AuthorisedBy_Theme_Visible As Boolean
           Get
               Select Case Me.UserCodeCheckVisibility("AuthorisedBy_Theme")
                   Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                   Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                   Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                       Select Case Me.ViewMode
                           ' In Detailed view a blank or absent authorising user's theme is
                           ' hidden; all other view modes show it.
                           Case Core.TortenixCoreEnums.ViewModeEnum.Detailed : If Me.AuthorisedBy_Theme = "" Then Return False Else Return True
                           Case Else : Return True
                       End Select
                   Case Else : Return False
               End Select
           End Get
       End Property


       <Core.VSEditor("tblContact", "WorkEmail", MaxLength:=100)>
       Public ReadOnly Property AuthorisedBy_WorkEmail As String
           Get
               If Bootstrapper.IsDesignMode Then Return "(WorkEmail Value)"
               ' Returns Nothing when the authorising user lookup is not set.
               Return Me.AuthorisedBy_UserLK?.WorkEmail
           End Get
       End Property
       Public ReadOnly Property AuthorisedBy_WorkEmail_Label As String
           Get
               ' A user description keyed "AuthorisedBy_WorkEmail" overrides the shared
               ' "WorkEmail" translation.
               Dim r As String = "" : If Not Me.UserGetLabelDsc("AuthorisedBy_WorkEmail", r) Then r = Core.XperiosLanguage.GetLanguageString("WorkEmail", "Work Email")
               Return r
           End Get
       End Property
       Public ReadOnly Property AuthorisedBy_WorkEmail_Visible As Boolean
           Get
               Select Case Me.UserCodeCheckVisibility("AuthorisedBy_WorkEmail")
                   Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                   Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                   Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                       Select Case Me.ViewMode
                           ' This check calls AuthorisedBy_WorkEmail. A change to that getter's
                           ' null or design-mode handling also changes when this field is visible.
                           Case Core.TortenixCoreEnums.ViewModeEnum.Detailed : If Me.AuthorisedBy_WorkEmail = "" Then Return False Else Return True
                           Case Else : Return True
                       End Select
                   Case Else : Return False
               End Select
           End Get
       End Property


       <Core.VSEditor("tblContact", "Email", MaxLength:=100)>
       Public ReadOnly Property AuthorisedBy_Email As String
           Get
               If Bootstrapper.IsDesignMode Then Return "(Email Value)"
               ' Reads the authorising user's Email, or returns Nothing without a lookup.
               Return Me.AuthorisedBy_UserLK?.Email
           End Get
       End Property
       Public ReadOnly Property AuthorisedBy_Email_Label As String
           Get
               Dim r As String = "" : If Not Me.UserGetLabelDsc("AuthorisedBy_Email", r) Then r = Core.XperiosLanguage.GetLanguageString("Email", "Email")
               Return r
           End Get
       End Property
       Public ReadOnly Property AuthorisedBy_Email_Visible As Boolean
           Get
               Select Case Me.UserCodeCheckVisibility("AuthorisedBy_Email")
                   Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                   Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                   Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                       Select Case Me.ViewMode
                           ' Example: in Detailed view with AuthorisedBy_UserLK Nothing,
                           ' AuthorisedBy_Email is Nothing, Nothing = "" is True, and the result
                           ' is False.
                           Case Core.TortenixCoreEnums.ViewModeEnum.Detailed : If Me.AuthorisedBy_Email = "" Then Return False Else Return True
                           Case Else : Return True
                       End Select
                   Case Else : Return False
               End Select
           End Get
       End Property


       <Core.VSEditor("tblContact", "Title", MaxLength:=10)>
       Public ReadOnly Property AuthorisedBy_Title As String
           Get
               If Bootstrapper.IsDesignMode Then Return "(Title Value)"
               ' A title is at most 10 characters, per the attribute. The getter returns the
               ' lookup value as is.
               Return Me.AuthorisedBy_UserLK?.Title
           End Get
       End Property
       Public ReadOnly Property AuthorisedBy_Title_Label As String
           Get
               Dim r As String = "" : If Not Me.UserGetLabelDsc("AuthorisedBy_Title", r) Then r = Core.XperiosLanguage.GetLanguageString("Title", "Title")
               Return r
           End Get
       End Property
       Public ReadOnly Property AuthorisedBy_Title_Visible As Boolean
           Get
               Select Case Me.UserCodeCheckVisibility("AuthorisedBy_Title")
                   Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                   Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                   Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                       Select Case Me.ViewMode
                           ' Hidden in Detailed view when the title is Nothing or "".
                           Case Core.TortenixCoreEnums.ViewModeEnum.Detailed : If Me.AuthorisedBy_Title = "" Then Return False Else Return True
                           Case Else : Return True
                       End Select
                   Case Else : Return False
               End Select
           End Get
       End Property


       <Core.VSEditor("tblContact", "FirstName", MaxLength:=30)>
       Public ReadOnly Property AuthorisedBy_FirstName As String
           Get
               If Bootstrapper.IsDesignMode Then Return "(FirstName Value)"
               ' Returns Nothing when no authorising user lookup exists.
               Return Me.AuthorisedBy_UserLK?.FirstName
           End Get
       End Property
       Public ReadOnly Property AuthorisedBy_FirstName_Label As String
           Get
               Dim r As String = "" : If Not Me.UserGetLabelDsc("AuthorisedBy_FirstName", r) Then r = Core.XperiosLanguage.GetLanguageString("FirstName", "First Name")
               Return r
           End Get
       End Property
       Public ReadOnly Property AuthorisedBy_FirstName_Visible As Boolean
           Get
               Select Case Me.UserCodeCheckVisibility("AuthorisedBy_FirstName")
                   Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                   Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                   Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                       Select Case Me.ViewMode
                           ' In Detailed view an empty first name is hidden; in other modes it is
                           ' shown.
                           Case Core.TortenixCoreEnums.ViewModeEnum.Detailed : If Me.AuthorisedBy_FirstName = "" Then Return False Else Return True
                           Case Else : Return True
                       End Select
                   Case Else : Return False
               End Select
           End Get
       End Property


       <Core.VSEditor("tblContact", "LastName", MaxLength:=30)>
       Public ReadOnly Property AuthorisedBy_LastName As String
           Get
               If Bootstrapper.IsDesignMode Then Return "(LastName Value)"
               ' Reads LastName through the null-conditional, so an unset lookup yields Nothing.
               Return Me.AuthorisedBy_UserLK?.LastName
           End Get
       End Property
       Public ReadOnly Property AuthorisedBy_LastName_Label As String
           Get
               Dim r As String = "" : If Not Me.UserGetLabelDsc("AuthorisedBy_LastName", r) Then r = Core.XperiosLanguage.GetLanguageString("LastName", "Last Name")
               Return r
           End Get
       End Property
       Public ReadOnly Property AuthorisedBy_LastName_Visible As Boolean
           Get
               Select Case Me.UserCodeCheckVisibility("AuthorisedBy_LastName")
                   Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                   Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                   Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                       Select Case Me.ViewMode
                           ' An empty last name is hidden only when ViewMode is Detailed.
                           Case Core.TortenixCoreEnums.ViewModeEnum.Detailed : If Me.AuthorisedBy_LastName = "" Then Return False Else Return True
                           Case Else : Return True
                       End Select
                   Case Else : Return False
               End Select
           End Get
       End Property


       <Core.VSEditor("tblContact", "Mobile1", MaxLength:=20)>
       Public ReadOnly Property AuthorisedBy_Mobile1 As String
           Get
               If Bootstrapper.IsDesignMode Then Return "(Mobile1 Value)"
               ' Reads Mobile1, limited to 20 characters by the attribute.
               Return Me.AuthorisedBy_UserLK?.Mobile1
           End Get
       End Property
       Public ReadOnly Property AuthorisedBy_Mobile1_Label As String
           Get
               Dim r As String = "" : If Not Me.UserGetLabelDsc("AuthorisedBy_Mobile1", r) Then r = Core.XperiosLanguage.GetLanguageString("Mobile1", "Mobile 1")
               Return r
           End Get
       End Property
       Public ReadOnly Property AuthorisedBy_Mobile1_Visible As Boolean
           Get
               Select Case Me.UserCodeCheckVisibility("AuthorisedBy_Mobile1")
                   Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                   Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                   Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                       Select Case Me.ViewMode
                           ' A blank or missing mobile number is hidden in Detailed view only.
                           Case Core.TortenixCoreEnums.ViewModeEnum.Detailed : If Me.AuthorisedBy_Mobile1 = "" Then Return False Else Return True
                           Case Else : Return True
                       End Select
                   Case Else : Return False
               End Select
           End Get
       End Property


       <Core.VSEditor("tblContact", "ZendevioContactID")>
       Public ReadOnly Property AuthorisedBy_ZendevioContactID As Guid?
           Get
               ' Design mode returns a fixed parsed Guid, which the Is Nothing test below treats
               ' as present.
               If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
               ' Nothing when AuthorisedBy_UserLK is Nothing.
               Return Me.AuthorisedBy_UserLK?.ZendevioContactID
           End Get
       End Property
       Public ReadOnly Property AuthorisedBy_ZendevioContactID_Label As String
           Get
               ' If there is no user label, the shared "ZendevioContactID" language key is used,
               ' the same one the created-by ID uses.
               Dim r As String = "" : If Not Me.UserGetLabelDsc("AuthorisedBy_ZendevioContactID", r) Then r = Core.XperiosLanguage.GetLanguageString("ZendevioContactID", "Zendevio Contact ID")
               Return r
           End Get
       End Property
       Public ReadOnly Property AuthorisedBy_ZendevioContactID_Visible As Boolean
           Get
               Select Case Me.UserCodeCheckVisibility("AuthorisedBy_ZendevioContactID")
                   Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                   Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                   Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                       Select Case Me.ViewMode
                           ' A nullable Guid is hidden in Detailed view only when it is Nothing.
                           ' Every non-null value, whatever its digits, is shown.
                           Case Core.TortenixCoreEnums.ViewModeEnum.Detailed : If Me.AuthorisedBy_ZendevioContactID Is Nothing Then Return False Else Return True
                           Case Else : Return True
                       End Select
                   Case Else : Return False
               End Select
           End Get
       End Property


       <Core.VSEditor("tblContact", "BlockAllCommunication")>
       Public ReadOnly Property AuthorisedBy_BlockAllCommunication As Boolean
           Get
               ' Design mode returns False and does not read the lookup.
               If Bootstrapper.IsDesignMode Then Return False
               ' The flag comes from the authorising user's lookup. Like the created-by version,
               ' this line omits the Me. qualifier.
               Return AuthorisedBy_UserLK?.BlockAllCommunication
           End Get
       End Property
       Public ReadOnly Property AuthorisedBy_BlockAllCommunication_Label As String
           Get
               ' Falls back to the shared "BlockAllCommunication" key, with default "Block All
               ' Communication".
               Dim r As String = "" : If Not Me.UserGetLabelDsc("AuthorisedBy_BlockAllCommunication", r) Then r = Core.XperiosLanguage.GetLanguageString("BlockAllCommunication", "Block All Communication")
               Return r
           End Get
       End Property
       Public ReadOnly Property AuthorisedBy_BlockAllCommunication_Visible As Boolean
           Get
               Select Case Me.UserCodeCheckVisibility("AuthorisedBy_BlockAllCommunication")
                   Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                   Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                   Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                       Select Case Me.ViewMode
                           ' Boolean flag: Notspecified shows it in every ViewMode, and only an
                           ' explicit Hide or an unhandled enum value hides it.
                           Case Else : Return True
                       End Select
                   Case Else : Return False
               End Select
           End Get
       End Property
#End Region


   End Class
