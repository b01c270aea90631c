' Supplies the read-only bindings a form needs to show a service type's assistant manager contact,
' along with the section headings, tab captions and child view models of the service type screen.
' Each contact field comes as a set: a value read through AssistantManager_UserLK, or a
' placeholder in design mode; a caption that prefers a user-defined label over a language-table
' string; and a visibility flag. The visibility flag first asks UserCodeCheckVisibility and only
' then falls back to the view mode and whether the value is present. Section visibility is driven
' by the numeric ServiceTypeCategory, and each sub-heading simply follows its heading.
' InitialiseViewModel builds the message-content and non-working-time child view models before the
' base initialisation runs, and AfterViewModeChanged sets the image description when the mode
' becomes edit mode.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class ServiceTypeViewModel

#Region "General"
#Region "Properties"
#Region "LK Properties"
#Region "User Properties"
#Region "AssistantManager"
    ''' <summary>
    ''' Visibility is decided in two tiers: an explicit Hide or Show from UserCodeCheckVisibility
    ''' wins outright, and only Notspecified falls through to the built-in rule. Any other enum
    ''' value hides the field.
    ''' </summary>
    Public ReadOnly Property AssistantManager_WorkEmail_Visible As Boolean
        Get
            Dim l_CheckVisibility As Core.TortenixCoreEnums.CheckVisibilityEnum

            ' The key is the property name without its _Visible suffix, and every visibility
            ' getter in this region follows that pattern, so renaming a property means renaming
            ' its key string too.
            l_CheckVisibility = Me.UserCodeCheckVisibility("AssistantManager_WorkEmail")
            Select Case l_CheckVisibility
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' In display mode an empty value is hidden so no blank row appears, while in
                    ' any other mode the field stays visible. VB string comparison treats Nothing
                    ' as equal to "", so having no linked user also hides it here.
                    If MyBase.ViewMode = Core.TortenixCoreEnums.ViewModeEnum.DisplayMode Then
                        If AssistantManager_WorkEmail = "" Then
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

    ''' <summary>
    ''' In design mode a fixed placeholder is returned so a designer surface shows text without a
    ''' loaded record. Otherwise the value is read through the null-conditional operator, so having
    ''' no linked user gives Nothing rather than an exception.
    ''' </summary>
    <VSEditor("tblContact", "Email", MaxLength:=100)>
    Public ReadOnly Property AssistantManager_Email As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return ("(Email Value)")
            Else
                Return Me.AssistantManager_UserLK?.Email
            End If
        End Get
    End Property

    Public ReadOnly Property AssistantManager_Email_Label As String
        Get
            Dim l_DefaultString As String = ""
            ' UserGetLabelDsc gets the first say: when it returns True, whatever it left in
            ' l_DefaultString becomes the caption. Only a False result falls back to the language
            ' lookup, whose second argument is the default text for the key.
            If UserGetLabelDsc("AssistantManager_Email", l_DefaultString) = False Then
                l_DefaultString = XperiosLanguage.GetLanguageString("Email", "Email")
            End If
            Return l_DefaultString
        End Get
    End Property

    Public ReadOnly Property AssistantManager_Email_Visible As Boolean
        Get
            Dim l_CheckVisibility As Core.TortenixCoreEnums.CheckVisibilityEnum

            ' This uses the same two-tier rule as the work email flag, keyed on the Email value.
            ' For example, Notspecified in display mode with an Email of "x" returns True, and
            ' with no linked user returns False.
            l_CheckVisibility = Me.UserCodeCheckVisibility("AssistantManager_Email")
            Select Case l_CheckVisibility
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If MyBase.ViewMode = Core.TortenixCoreEnums.ViewModeEnum.DisplayMode Then
                        If AssistantManager_Email = "" Then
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

    ''' <summary>
    ''' The editor attribute records a maximum length of 10 for this column. The value itself comes
    ''' straight from the linked user record.
    ''' </summary>
    <VSEditor("tblContact", "Title", MaxLength:=10)>
    Public ReadOnly Property AssistantManager_Title As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return ("(Title Value)")
            Else
                Return Me.AssistantManager_UserLK?.Title
            End If
        End Get
    End Property

    Public ReadOnly Property AssistantManager_Title_Label As String
        Get
            Dim l_DefaultString As String = ""
            ' The fallback key drops the AssistantManager_ prefix, so this caption is looked up
            ' under the plain key "Title" rather than a key specific to the assistant manager.
            If UserGetLabelDsc("AssistantManager_Title", l_DefaultString) = False Then
                l_DefaultString = XperiosLanguage.GetLanguageString("Title", "Title")
            End If
            Return l_DefaultString
        End Get
    End Property

    Public ReadOnly Property AssistantManager_Title_Visible As Boolean
        Get
            Dim l_CheckVisibility As Core.TortenixCoreEnums.CheckVisibilityEnum

            ' Notspecified in edit mode returns True even when the title is empty, so an empty
            ' field can still be filled in. Only display mode hides a blank title.
            l_CheckVisibility = Me.UserCodeCheckVisibility("AssistantManager_Title")
            Select Case l_CheckVisibility
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If MyBase.ViewMode = Core.TortenixCoreEnums.ViewModeEnum.DisplayMode Then
                        If AssistantManager_Title = "" Then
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

    ''' <summary>
    ''' This reads FirstName from the linked user, or returns a placeholder in design mode. The
    ''' length recorded for the editor is 30.
    ''' </summary>
    <VSEditor("tblContact", "FirstName", MaxLength:=30)>
    Public ReadOnly Property AssistantManager_FirstName As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return ("(FirstName Value)")
            Else
                Return Me.AssistantManager_UserLK?.FirstName
            End If
        End Get
    End Property

    Public ReadOnly Property AssistantManager_FirstName_Label As String
        Get
            Dim l_DefaultString As String = ""
            ' Captions use the fallback key "FirstName" with the default text "First Name" when
            ' UserGetLabelDsc reports no user label.
            If UserGetLabelDsc("AssistantManager_FirstName", l_DefaultString) = False Then
                l_DefaultString = XperiosLanguage.GetLanguageString("FirstName", "First Name")
            End If
            Return l_DefaultString
        End Get
    End Property

    Public ReadOnly Property AssistantManager_FirstName_Visible As Boolean
        Get
            Dim l_CheckVisibility As Core.TortenixCoreEnums.CheckVisibilityEnum

            ' An explicit Show from UserCodeCheckVisibility keeps the field visible even in
            ' display mode with an empty first name. The empty-value check applies only to
            ' Notspecified.
            l_CheckVisibility = Me.UserCodeCheckVisibility("AssistantManager_FirstName")
            Select Case l_CheckVisibility
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If MyBase.ViewMode = Core.TortenixCoreEnums.ViewModeEnum.DisplayMode Then
                        If AssistantManager_FirstName = "" Then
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

    ''' <summary>
    ''' This is the same pattern as FirstName, reading LastName from the linked user. Its recorded
    ''' editor length is also 30.
    ''' </summary>
    <VSEditor("tblContact", "LastName", MaxLength:=30)>
    Public ReadOnly Property AssistantManager_LastName As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return ("(LastName Value)")
            Else
                Return Me.AssistantManager_UserLK?.LastName
            End If
        End Get
    End Property

    Public ReadOnly Property AssistantManager_LastName_Label As String
        Get
            Dim l_DefaultString As String = ""
            ' When no user label exists, the fallback key is "LastName" and the default text is
            ' "Last Name".
            If UserGetLabelDsc("AssistantManager_LastName", l_DefaultString) = False Then
                l_DefaultString = XperiosLanguage.GetLanguageString("LastName", "Last Name")
            End If
            Return l_DefaultString
        End Get
    End Property

    Public ReadOnly Property AssistantManager_LastName_Visible As Boolean
        Get
            Dim l_CheckVisibility As Core.TortenixCoreEnums.CheckVisibilityEnum

            ' An explicit Hide here suppresses the last name in every view mode, including edit
            ' mode, where Notspecified would show it.
            l_CheckVisibility = Me.UserCodeCheckVisibility("AssistantManager_LastName")
            Select Case l_CheckVisibility
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If MyBase.ViewMode = Core.TortenixCoreEnums.ViewModeEnum.DisplayMode Then
                        If AssistantManager_LastName = "" Then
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

    ''' <summary>
    ''' This returns Mobile1 from the linked user, with a recorded editor length of 20, or returns a
    ''' placeholder in design mode.
    ''' </summary>
    <VSEditor("tblContact", "Mobile1", MaxLength:=20)>
    Public ReadOnly Property AssistantManager_Mobile1 As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return ("(Mobile1 Value)")
            Else
                Return Me.AssistantManager_UserLK?.Mobile1
            End If
        End Get
    End Property

    Public ReadOnly Property AssistantManager_Mobile1_Label As String
        Get
            Dim l_DefaultString As String = ""
            ' The default text "Mobile 1" separates the digit from the word, while the lookup key
            ' stays "Mobile1".
            If UserGetLabelDsc("AssistantManager_Mobile1", l_DefaultString) = False Then
                l_DefaultString = XperiosLanguage.GetLanguageString("Mobile1", "Mobile 1")
            End If
            Return l_DefaultString
        End Get
    End Property

    Public ReadOnly Property AssistantManager_Mobile1_Visible As Boolean
        Get
            Dim l_CheckVisibility As Core.TortenixCoreEnums.CheckVisibilityEnum

            ' Notspecified in display mode hides the mobile number when it is Nothing or empty,
            ' and shows it when it has any characters.
            l_CheckVisibility = Me.UserCodeCheckVisibility("AssistantManager_Mobile1")
            Select Case l_CheckVisibility
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If MyBase.ViewMode = Core.TortenixCoreEnums.ViewModeEnum.DisplayMode Then
                        If AssistantManager_Mobile1 = "" Then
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

    ''' <summary>
    ''' This returns a nullable Guid. Having no linked user makes the null-conditional read yield an
    ''' empty Nullable rather than a value, while design mode returns a fixed parsed Guid that
    ''' always has a value.
    ''' </summary>
    <VSEditor("tblContact", "ZendevioContactID")>
    Public ReadOnly Property AssistantManager_ZendevioContactID As Guid?
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return Me.AssistantManager_UserLK?.ZendevioContactID
            End If
        End Get
    End Property

    Public ReadOnly Property AssistantManager_ZendevioContactID_Label As String
        Get
            Dim l_DefaultString As String = ""
            If UserGetLabelDsc("AssistantManager_ZendevioContactID", l_DefaultString) = False Then
                ' When no user label is defined, the fallback key is "ZendevioContactID" and
                ' the default text is "Zendevio Contact ID".
                l_DefaultString = XperiosLanguage.GetLanguageString("ZendevioContactID", "Zendevio Contact ID")
            End If
            Return l_DefaultString
        End Get
    End Property

    Public ReadOnly Property AssistantManager_ZendevioContactID_Visible As Boolean
        Get
            Dim l_CheckVisibility As Core.TortenixCoreEnums.CheckVisibilityEnum

            l_CheckVisibility = Me.UserCodeCheckVisibility("AssistantManager_ZendevioContactID")
            Select Case l_CheckVisibility
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If MyBase.ViewMode = Core.TortenixCoreEnums.ViewModeEnum.DisplayMode Then
                        ' A Guid has no empty-string form, so presence is tested with HasValue.
                        ' Having no linked user or a null id hides the field in display mode.
                        If AssistantManager_ZendevioContactID.HasValue = False Then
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

    ''' <summary>
    ''' Because the property is a non-nullable Boolean, If(..., False) turns the Nothing produced by
    ''' the null-conditional read into False when no user is linked.
    ''' </summary>
    <VSEditor("tblContact", "BlockAllCommunication")>
    Public ReadOnly Property AssistantManager_BlockAllCommunication As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return (False)
            Else
                Return If(Me.AssistantManager_UserLK?.BlockAllCommunication, False)
            End If
        End Get
    End Property

    Public ReadOnly Property AssistantManager_BlockAllCommunication_Label As String
        Get
            Dim l_DefaultString As String = ""
            ' The fallback key is "BlockAllCommunication" with the default text "Block All
            ' Communication".
            If UserGetLabelDsc("AssistantManager_BlockAllCommunication", l_DefaultString) = False Then
                l_DefaultString = XperiosLanguage.GetLanguageString("BlockAllCommunication", "Block All Communication")
            End If
            Return l_DefaultString
        End Get
    End Property

    Public ReadOnly Property AssistantManager_BlockAllCommunication_Visible As Boolean
        Get
            Dim l_CheckVisibility As Core.TortenixCoreEnums.CheckVisibilityEnum

            l_CheckVisibility = Me.UserCodeCheckVisibility("AssistantManager_BlockAllCommunication")
            Select Case l_CheckVisibility
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Unlike the text fields, Notspecified yields True in every view mode because
                    ' both branches of the mode test are empty. A False flag therefore stays
                    ' visible in display mode as well.
                    If MyBase.ViewMode = Core.TortenixCoreEnums.ViewModeEnum.DisplayMode Then
                    Else
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' This caption uses the fallback key "Archive" when UserGetLabelDsc reports no user-defined
    ''' label.
    ''' </summary>
    Public ReadOnly Property AssistantManager_Archive_Label As String
        Get
            Dim l_DefaultString As String = ""
            If UserGetLabelDsc("AssistantManager_Archive", l_DefaultString) = False Then
                l_DefaultString = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return l_DefaultString
        End Get
    End Property

    Public ReadOnly Property AssistantManager_Archive_Visible As Boolean
        Get
            Dim l_CheckVisibility As Core.TortenixCoreEnums.CheckVisibilityEnum

            l_CheckVisibility = Me.UserCodeCheckVisibility("AssistantManager_Archive")
            Select Case l_CheckVisibility
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' As with the communication flag, Notspecified ends in Return True whatever
                    ' the view mode, so only an explicit Hide or an unexpected enum value hides
                    ' it.
                    If MyBase.ViewMode = Core.TortenixCoreEnums.ViewModeEnum.DisplayMode Then
                    Else
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#End Region

#End Region

#Region "Extra properties"
    ''' <summary>
    ''' The setter raises PropertyChanged only when ChangePropertyValue returns True. The string
    ''' passed must match the property name exactly for bound controls to pick up the change.
    ''' </summary>
    Public Property MessageContentManagerViewModel As MessageContentManagerViewModel
        Get
            Return m_MessageContentManagerViewModel
        End Get
        Set(ByVal p_Value As MessageContentManagerViewModel)
            If MyBase.ChangePropertyValue(m_MessageContentManagerViewModel, p_Value) = True Then MyBase.RaisePropertyChanged("MessageContentManagerViewModel")
        End Set
    End Property

    ''' <summary>
    ''' InitialiseViewModel assigns this through its setter, so the same change-notification rule
    ''' applies to the initial collection.
    ''' </summary>
    Public Property NonWorkingTimeViewModelCollection As NonWorkingTimeViewModelCollection
        Get
            Return m_NonWorkingTimeViewModelCollection
        End Get
        Set(ByVal p_Value As NonWorkingTimeViewModelCollection)
            If MyBase.ChangePropertyValue(m_NonWorkingTimeViewModelCollection, p_Value) = True Then MyBase.RaisePropertyChanged("NonWorkingTimeViewModelCollection")
        End Set
    End Property

    ''' <summary>
    ''' This property is declared without an access modifier, which in a VB class makes it Public.
    ''' It follows the same ChangePropertyValue and RaisePropertyChanged pattern as the child view
    ''' models.
    ''' </summary>
    Property HTMLSave As Boolean
        Get
            Return m_HTMLSave
        End Get
        Set(value As Boolean)
            If MyBase.ChangePropertyValue(m_HTMLSave, value) = True Then
                MyBase.RaisePropertyChanged("HTMLSave")
            End If
        End Set
    End Property
#End Region

#End Region

#Region "Tabs"
    ''' <summary>
    ''' Tab captions go straight to the language lookup with no user-label step, unlike the contact
    ''' field captions. This one uses the key "Date_Label" rather than a Tab-prefixed key.
    ''' </summary>
    Public ReadOnly Property TabDate_Label As String
        Get
            Return (XperiosLanguage.GetLanguageString("Date_Label", "Date"))
        End Get
    End Property
    Public ReadOnly Property TabDetail_Label As String
        Get
            ' The key here matches the property name, as it does for the Dates, Email Templates,
            ' Report Periods and Description tabs.
            Return (XperiosLanguage.GetLanguageString("TabDetail_Label", "Detail"))
        End Get
    End Property
    Public ReadOnly Property TabDates_Label As String
        Get
            Return (XperiosLanguage.GetLanguageString("TabDates_Label", "Dates"))
        End Get
    End Property
    Public ReadOnly Property TabEmail_Templates_Label As String
        Get
            Return (XperiosLanguage.GetLanguageString("TabEmail_Templates_Label", "Email Templates"))
        End Get
    End Property
    Public ReadOnly Property TabTerms_and_Conditions_Label As String
        Get
            ' This is keyed on "TermsAndConditions" rather than the Tab…_Label pattern, so the key
            ' string, not the property name, decides which translation is shown.
            Return (XperiosLanguage.GetLanguageString("TermsAndConditions", "Terms and Conditions"))
        End Get
    End Property
    Public ReadOnly Property TabReport_Periods_Label As String
        Get
            Return (XperiosLanguage.GetLanguageString("TabReport_Periods_Label", "Report Periods"))
        End Get
    End Property
    Public ReadOnly Property TabDescription_Label As String
        Get
            Return (XperiosLanguage.GetLanguageString("TabDescription_Label", "Description"))
        End Get
    End Property
#End Region

#Region "Focus Areas"

    ''' <summary>
    ''' Heading and sub-heading labels return their backing fields as stored, and none of these
    ''' getters performs a language lookup or fallback.
    ''' </summary>
    Public ReadOnly Property GeneralArea_Heading_Label As String
        Get
            Return _GeneralArea_Heading_Label
        End Get
    End Property
    ''' <summary>
    ''' The general area is shown for every ServiceTypeCategory.
    ''' </summary>
    Public ReadOnly Property GeneralArea_Heading_Visible As Boolean
        Get
            Return True
        End Get
    End Property

    Public ReadOnly Property GeneralArea_SubHeading_Label As String
        Get
            Return _GeneralArea_SubHeading_Label
        End Get
    End Property
    Public ReadOnly Property GeneralArea_SubHeading_Visible As Boolean
        Get
            Return True
        End Get
    End Property

    Public ReadOnly Property FinanceArea_Heading_Label As String
        Get
            Return _FinanceArea_Heading_Label
        End Get
    End Property
    ''' <summary>
    ''' This is hidden for categories 9, 10, 11, 15 and 16 and shown for every other value,
    ''' including values not listed. For example, category 12 shows the finance area.
    ''' </summary>
    Public ReadOnly Property FinanceArea_Heading_Visible As Boolean
        Get
            Select Case ServiceTypeCategory
                Case 9, 10, 11, 15, 16
                    Return False
                Case Else
                    Return True
            End Select
        End Get
    End Property
    Public ReadOnly Property FinanceArea_SubHeading_Label As String
        Get
            Return _FinanceArea_SubHeading_Label
        End Get
    End Property
    ''' <summary>
    ''' The sub-heading mirrors the heading, so editing the category list above hides or shows both
    ''' together.
    ''' </summary>
    Public ReadOnly Property FinanceArea_SubHeading_Visible As Boolean
        Get
            Return FinanceArea_Heading_Visible
        End Get
    End Property

    Public ReadOnly Property TuitionArea_Heading_Label As String
        Get
            Return _TuitionArea_Heading_Label
        End Get
    End Property
    ''' <summary>
    ''' Two conditions must both hold: a category of 1, 3, 10, 12, 13 or 14, and
    ''' ProcessAbsenceNotifications set in the current configuration. Category 10 with the setting
    ''' off returns False, as does category 2 whatever the setting.
    ''' </summary>
    Public ReadOnly Property TuitionArea_Heading_Visible As Boolean
        Get
            Select Case ServiceTypeCategory
                Case 1, 3, 10, 12, 13, 14
                    If XperiosViewModel.CurrentConfiguration.ProcessAbsenceNotifications Then
                        Return True
                    Else
                        Return False
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property TuitionArea_SubHeading_Label As String
        Get
            Return _TuitionArea_SubHeading_Label
        End Get
    End Property
    Public ReadOnly Property TuitionArea_SubHeading_Visible As Boolean
        Get
            ' The sub-heading follows the heading, so it also depends on the configuration flag,
            ' not just the category.
            Return TuitionArea_Heading_Visible
        End Get
    End Property

    Public ReadOnly Property ApplicationArea_Heading_Label As String
        Get
            Return _ApplicationArea_Heading_Label
        End Get
    End Property
    ''' <summary>
    ''' Only categories 10, 11 and 16 hide the application area. Every other value, listed or not,
    ''' shows it.
    ''' </summary>
    Public ReadOnly Property ApplicationArea_Heading_Visible As Boolean
        Get
            Select Case ServiceTypeCategory
                Case 10, 11, 16
                    Return False
                Case Else
                    Return True
            End Select
        End Get
    End Property
    Public ReadOnly Property ApplicationArea_SubHeading_Label As String
        Get
            Return _ApplicationArea_SubHeading_Label
        End Get
    End Property
    Public ReadOnly Property ApplicationArea_SubHeading_Visible As Boolean
        Get
            Return ApplicationArea_Heading_Visible
        End Get
    End Property

    Public ReadOnly Property OfferArea_Heading_Label As String
        Get
            Return _OfferArea_Heading_Label
        End Get
    End Property
    ''' <summary>
    ''' There are three outcomes: category 2 always shows the area, categories 5, 7, 8, 9, 10, 11
    ''' and 15 never do, and any other category defers to UseOfferProcess. For example, category 1
    ''' shows it only when UseOfferProcess is True.
    ''' </summary>
    Public ReadOnly Property OfferArea_Heading_Visible As Boolean
        Get
            Select Case ServiceTypeCategory
                Case 2
                    Return True
                Case 5, 7, 8, 9, 10, 11, 15
                    Return False
                Case Else
                    Return UseOfferProcess
            End Select
        End Get
    End Property
    Public ReadOnly Property OfferArea_SubHeading_Label As String
        Get
            Return _OfferArea_SubHeading_Label
        End Get
    End Property
    Public ReadOnly Property OfferArea_SubHeading_Visible As Boolean
        Get
            ' The sub-heading follows the heading, so it also inherits the UseOfferProcess
            ' dependency for unlisted categories.
            Return OfferArea_Heading_Visible
        End Get
    End Property

    Public ReadOnly Property InviteArea_Heading_Label As String
        Get
            Return _InviteArea_Heading_Label
        End Get
    End Property
    Public ReadOnly Property InviteArea_Heading_Visible As Boolean
        Get
            ' The list covers 1 and 3 through 16, so only values outside that set show the invite
            ' area. Category 2 shows it, as would 0 or 17.
            Select Case ServiceTypeCategory
                Case 1, 3, 4, 5, 6, 7, 8, 9, 10, 11, 12, 13, 14, 15, 16
                    Return False
                Case Else
                    Return True
            End Select

        End Get
    End Property
    Public ReadOnly Property InviteArea_SubHeading_Label As String
        Get
            Return _InviteArea_SubHeading_Label
        End Get
    End Property
    Public ReadOnly Property InviteArea_SubHeading_Visible As Boolean
        Get
            Return InviteArea_Heading_Visible
        End Get
    End Property

    Public ReadOnly Property ProgressionArea_Heading_Label As String
        Get
            Return _ProgressionArea_Heading_Label
        End Get
    End Property
    ''' <summary>
    ''' This is hidden for 2, 5, 7, 9, 15 and 16. For example, category 2 shows offers and invites
    ''' but hides progression.
    ''' </summary>
    Public ReadOnly Property ProgressionArea_Heading_Visible As Boolean
        Get
            Select Case Me.ServiceTypeCategory
                Case 2, 5, 7, 9, 15, 16
                    Return False
                Case Else
                    Return True
            End Select
        End Get
    End Property
    Public ReadOnly Property ProgressionArea_SubHeading_Label As String
        Get
            Return _ProgressionArea_SubHeading_Label
        End Get
    End Property
    Public ReadOnly Property ProgressionArea_SubHeading_Visible As Boolean
        Get
            Return ProgressionArea_Heading_Visible
        End Get
    End Property

    Public ReadOnly Property EmailArea_Heading_Label As String
        Get
            Return _EmailArea_Heading_Label
        End Get
    End Property
    Public ReadOnly Property EmailArea_Heading_Visible As Boolean
        Get
            ' The email area is shown for every category, and its sub-heading follows it.
            Return True
        End Get
    End Property
    Public ReadOnly Property EmailArea_SubHeading_Label As String
        Get
            Return _EmailArea_SubHeading_Label
        End Get
    End Property
    Public ReadOnly Property EmailArea_SubHeading_Visible As Boolean
        Get
            Return EmailArea_Heading_Visible
        End Get
    End Property

    Public ReadOnly Property ImageArea_Heading_Label As String
        Get
            Return _ImageArea_Heading_Label
        End Get
    End Property
    Public ReadOnly Property ImageArea_Heading_Visible As Boolean
        Get
            ' Only categories 9 and 11 hide the image area, and its sub-heading follows the same
            ' rule.
            Select Case Me.ServiceTypeCategory
                Case 9, 11
                    Return False
                Case Else
                    Return True
            End Select
        End Get
    End Property
    Public ReadOnly Property ImageArea_SubHeading_Label As String
        Get
            Return _ImageArea_SubHeading_Label
        End Get
    End Property
    Public ReadOnly Property ImageArea_SubHeading_Visible As Boolean
        Get
            Return ImageArea_Heading_Visible
        End Get
    End Property
#End Region

#End Region

    Public Overrides Sub InitialiseViewModel()
        ' The child view models are created and assigned through their property setters before
        ' MyBase.InitialiseViewModel runs, so they already exist when the base initialisation
        ' executes. Both constructors receive this view model twice.
        Me.MessageContentManagerViewModel = New MessageContentManagerViewModel(Me, Me)

        Me.NonWorkingTimeViewModelCollection = New NonWorkingTimeViewModelCollection(Me, Me, False)

        ' This is set ahead of the base call, alongside the child view models, so the flag is
        ' already in place when base initialisation runs.
        MyBase.SearchFormText_Visible = True

        MyBase.InitialiseViewModel()
    End Sub

    Public Overrides Sub AfterViewModeChanged()
        ' This acts only when the new mode is edit mode and ServiceTypeDsc is non-empty; VB's <>
        ' treats Nothing as "", so a missing description skips it. The short and full descriptions
        ' are joined with ". ", so "Piano" and "Grade 5 lessons" give "Piano. Grade 5 lessons".
        If MyBase.ViewMode = Core.TortenixCoreEnums.ViewModeEnum.EditMode Then
            If Me.ServiceTypeDsc <> "" Then
                MyBase.SetImageDescription(Me.ServiceTypeDsc & ". " & Me.ServiceTypeFullDsc)
            End If
        End If
    End Sub

End Class
