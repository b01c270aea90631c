' Exposes columns of two linked records on the exam record view model as read-only values: a
' teacher contact reached through TeacherID_TeacherLK and a tuition applicant reached through
' TuitionApplicant_TuitionApplicantLK. Most columns come with a _Label property, a _Visible
' property, or both, and the date and status columns also have a _Formatted property. Value
' getters return fixed literals in design mode and a null or default value when the link is
' absent. Labels and formatting first ask the view model's user hooks and fall back to built-in
' text only when a hook returns False. Visibility asks UserCodeCheckVisibility first and falls
' back to ViewMode, and in Item mode it reads the value getter to decide.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class ExamRecordViewModel


#Region "Basic Properties"

    ''' <summary>
    ''' Visibility is decided in three steps: an explicit Hide or Show from UserCodeCheckVisibility
    ''' wins, Notspecified defers to the view mode, and any other enum value hides the field.
    ''' </summary>
    Public ReadOnly Property TeacherID_WorkEmail_Visible As Boolean
        Get
            ' The string key is the property name without the _Visible suffix, so user code can
            ' target each linked field separately.
            Select Case Me.UserCodeCheckVisibility("TeacherID_WorkEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Only Item mode hides empty values; every other view mode shows the field
                    ' even when it holds nothing.
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewMode.Item
                            ' VB string comparison treats Nothing and "" as equal, so both a
                            ' missing teacher link and an empty work email give False here.
                            Return (Me.TeacherID_WorkEmail <> Nothing)
                        Case Else
                            Return True
                    End Select
                ' Reached only for enum members other than the three named ones, and it hides the
                ' field rather than showing it.
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The attribute names the tblContact table and the Mobile1 column with a 20-character maximum,
    ''' matching the field on the linked contact.
    ''' </summary>
    <VSEditor("tblContact", "Mobile1", MaxLength:=20)>
    Public ReadOnly Property TeacherID_Mobile1 As String
        Get
            ' In design mode the getter returns a fixed literal and never reads the link, so a
            ' designer can render it without a loaded record.
            If Bootstrapper.IsDesignMode Then Return "(Mobile1 Value)"

            ' The link is read once into a local, so the null check and the member read use the
            ' same instance even if the link property is recomputed.
            Dim linkRecordViewModel = Me.TeacherID_TeacherLK
            ' With no linked teacher the value is Nothing, which the matching _Visible getter
            ' treats as empty in Item mode.
            If linkRecordViewModel Is Nothing Then Return Nothing

            Return linkRecordViewModel.Mobile1
        End Get
    End Property
    ''' <summary>
    ''' Gives the caption for TeacherID_Mobile1, either from the user hook or from the language
    ''' lookup.
    ''' </summary>
    Public ReadOnly Property TeacherID_Mobile1_Label As String
        Get
            Dim label As String = ""
            ' The user hook is keyed by the prefixed property name, while the language lookup gets
            ' the bare column name plus readable text, so user code can override the caption for
            ' this link alone.
            If Not UserGetLabelDsc("TeacherID_Mobile1", label) Then label = XperiosLanguage.GetLanguageString("Mobile1", "Mobile 1")
            Return label
        End Get
    End Property
    ''' <summary>
    ''' This follows the same three-step rule as the other _Visible getters, keyed by
    ''' "TeacherID_Mobile1".
    ''' </summary>
    Public ReadOnly Property TeacherID_Mobile1_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("TeacherID_Mobile1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewMode.Item
                            ' For example, with the rule unspecified, Item mode, and a linked
                            ' teacher whose Mobile1 is "", the result is False. In List or any
                            ' non-Item mode it would be True.
                            Return (Me.TeacherID_Mobile1 <> Nothing)
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' This is the tblContact AddressLine1 column, limited to 50 characters.
    ''' </summary>
    <VSEditor("tblContact", "AddressLine1", MaxLength:=50)>
    Public ReadOnly Property TeacherID_AddressLine1 As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(AddressLine1 Value)"

            ' This re-reads the teacher link on every call. Nothing is cached in this class
            ' between reads.
            Dim linkRecordViewModel = Me.TeacherID_TeacherLK
            If linkRecordViewModel Is Nothing Then Return Nothing

            Return linkRecordViewModel.AddressLine1
        End Get
    End Property
    Public ReadOnly Property TeacherID_AddressLine1_Label As String
        Get
            Dim label As String = ""
            ' The language lookup key "AddressLine1" has no TeacherID_ prefix, unlike the
            ' user-hook key.
            If Not UserGetLabelDsc("TeacherID_AddressLine1", label) Then label = XperiosLanguage.GetLanguageString("AddressLine1", "Address Line 1")
            Return label
        End Get
    End Property
    Public ReadOnly Property TeacherID_AddressLine1_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("TeacherID_AddressLine1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewMode.Item
                            ' This calls the value getter again, so its design-mode literal makes
                            ' the field visible whenever the code runs in design mode.
                            Return (Me.TeacherID_AddressLine1 <> Nothing)
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' This is the tblContact AddressLine2 column, limited to 50 characters, read through the same
    ''' teacher link.
    ''' </summary>
    <VSEditor("tblContact", "AddressLine2", MaxLength:=50)>
    Public ReadOnly Property TeacherID_AddressLine2 As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(AddressLine2 Value)"

            Dim linkRecordViewModel = Me.TeacherID_TeacherLK
            If linkRecordViewModel Is Nothing Then Return Nothing

            Return linkRecordViewModel.AddressLine2
        End Get
    End Property
    Public ReadOnly Property TeacherID_AddressLine2_Label As String
        Get
            Dim label As String = ""
            ' The caption falls back to the language string for "AddressLine2" only when
            ' UserGetLabelDsc returns False.
            If Not UserGetLabelDsc("TeacherID_AddressLine2", label) Then label = XperiosLanguage.GetLanguageString("AddressLine2", "Address Line 2")
            Return label
        End Get
    End Property
    Public ReadOnly Property TeacherID_AddressLine2_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("TeacherID_AddressLine2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewMode.Item
                            ' An AddressLine2 of Nothing or "" hides the field in Item mode when
                            ' no user rule applies.
                            Return (Me.TeacherID_AddressLine2 <> Nothing)
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' This is the tblContact Town column, limited to 50 characters.
    ''' </summary>
    <VSEditor("tblContact", "Town", MaxLength:=50)>
    Public ReadOnly Property TeacherID_Town As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Town Value)"

            Dim linkRecordViewModel = Me.TeacherID_TeacherLK
            If linkRecordViewModel Is Nothing Then Return Nothing

            Return linkRecordViewModel.Town
        End Get
    End Property
    Public ReadOnly Property TeacherID_Town_Label As String
        Get
            Dim label As String = ""
            ' Here the language key and the readable text are both "Town". The call shape stays
            ' the same as the other labels.
            If Not UserGetLabelDsc("TeacherID_Town", label) Then label = XperiosLanguage.GetLanguageString("Town", "Town")
            Return label
        End Get
    End Property
    Public ReadOnly Property TeacherID_Town_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("TeacherID_Town")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewMode.Item
                            ' A Town of Nothing or "" counts as absent here, as with the other
                            ' string fields.
                            Return (Me.TeacherID_Town <> Nothing)
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' This is the tblContact County column, limited to 50 characters.
    ''' </summary>
    <VSEditor("tblContact", "County", MaxLength:=50)>
    Public ReadOnly Property TeacherID_County As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(County Value)"

            Dim linkRecordViewModel = Me.TeacherID_TeacherLK
            If linkRecordViewModel Is Nothing Then Return Nothing

            Return linkRecordViewModel.County
        End Get
    End Property
    Public ReadOnly Property TeacherID_County_Label As String
        Get
            Dim label As String = ""
            ' The caption comes from the user hook first, then from the language lookup for
            ' "County".
            If Not UserGetLabelDsc("TeacherID_County", label) Then label = XperiosLanguage.GetLanguageString("County", "County")
            Return label
        End Get
    End Property
    Public ReadOnly Property TeacherID_County_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("TeacherID_County")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewMode.Item
                            ' In Item mode the field shows only when the County text is non-empty.
                            Return (Me.TeacherID_County <> Nothing)
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' This is the tblContact PostCode column, limited to 10 characters, the shortest text limit in
    ''' this file.
    ''' </summary>
    <VSEditor("tblContact", "PostCode", MaxLength:=10)>
    Public ReadOnly Property TeacherID_PostCode As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(PostCode Value)"

            Dim linkRecordViewModel = Me.TeacherID_TeacherLK
            If linkRecordViewModel Is Nothing Then Return Nothing

            Return linkRecordViewModel.PostCode
        End Get
    End Property
    Public ReadOnly Property TeacherID_PostCode_Label As String
        Get
            Dim label As String = ""
            ' The language lookup receives "PostCode" with the readable text "Post Code".
            If Not UserGetLabelDsc("TeacherID_PostCode", label) Then label = XperiosLanguage.GetLanguageString("PostCode", "Post Code")
            Return label
        End Get
    End Property
    Public ReadOnly Property TeacherID_PostCode_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("TeacherID_PostCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewMode.Item
                            ' An empty PostCode hides the field in Item mode, and a missing
                            ' teacher link does the same.
                            Return (Me.TeacherID_PostCode <> Nothing)
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The type is a nullable Guid, so a missing link and a missing stored value both surface as no
    ''' value.
    ''' </summary>
    <VSEditor("tblContact", "ZendevioContactID")>
    Public ReadOnly Property TeacherID_ZendevioContactID As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            Dim linkRecordViewModel = Me.TeacherID_TeacherLK
            ' Returning Nothing here gives a Guid? without a value, not a default Guid.
            If linkRecordViewModel Is Nothing Then Return Nothing

            Return linkRecordViewModel.ZendevioContactID
        End Get
    End Property
    Public ReadOnly Property TeacherID_ZendevioContactID_Label As String
        Get
            Dim label As String = ""
            ' The caption falls back to the language string for "ZendevioContactID".
            If Not UserGetLabelDsc("TeacherID_ZendevioContactID", label) Then label = XperiosLanguage.GetLanguageString("ZendevioContactID", "Zendevio Contact ID")
            Return label
        End Get
    End Property
    Public ReadOnly Property TeacherID_ZendevioContactID_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("TeacherID_ZendevioContactID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewMode.Item
                            ' Comparing a Guid? to Nothing yields a nullable result in VB, so
                            ' HasValue is used to get a plain Boolean.
                            Return (Me.TeacherID_ZendevioContactID.HasValue)
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' This is the Boolean BlockAllCommunication column from tblContact.
    ''' </summary>
    <VSEditor("tblContact", "BlockAllCommunication")>
    Public ReadOnly Property TeacherID_BlockAllCommunication As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False

            Dim linkRecordViewModel = Me.TeacherID_TeacherLK
            ' A missing link returns False, the same result as a stored False, so callers cannot
            ' tell the two apart from this value.
            If linkRecordViewModel Is Nothing Then Return False

            Return linkRecordViewModel.BlockAllCommunication
        End Get
    End Property
    Public ReadOnly Property TeacherID_BlockAllCommunication_Label As String
        Get
            Dim label As String = ""
            ' The caption comes from the user hook, else from the language string for
            ' "BlockAllCommunication".
            If Not UserGetLabelDsc("TeacherID_BlockAllCommunication", label) Then label = XperiosLanguage.GetLanguageString("BlockAllCommunication", "Block All Communication")
            Return label
        End Get
    End Property
    Public ReadOnly Property TeacherID_BlockAllCommunication_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("TeacherID_BlockAllCommunication")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' This Select has only Case Else, so when no user rule applies the field shows
                    ' in every view mode, including Item. A False value is not treated as empty.
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' This switches to the tuition applicant link, using the nullable PupilID column of
    ''' tblTuitionApplicant.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "PupilID")>
    Public ReadOnly Property TuitionApplicant_PupilID As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            ' Each applicant getter reads TuitionApplicant_TuitionApplicantLK once and returns
            ' Nothing if it is absent.
            Dim linkRecordViewModel = Me.TuitionApplicant_TuitionApplicantLK
            If linkRecordViewModel Is Nothing Then Return Nothing

            Return linkRecordViewModel.PupilID
        End Get
    End Property
    Public ReadOnly Property TuitionApplicant_PupilID_Label As String
        Get
            Dim label As String = ""
            ' The user-hook key carries the TuitionApplicant_ prefix, while the language key is
            ' the bare "PupilID".
            If Not UserGetLabelDsc("TuitionApplicant_PupilID", label) Then label = XperiosLanguage.GetLanguageString("PupilID", "Pupil ID")
            Return label
        End Get
    End Property
    Public ReadOnly Property TuitionApplicant_PupilID_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("TuitionApplicant_PupilID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewMode.Item
                            ' In Item mode the field is shown only when PupilID holds a value.
                            Return (Me.TuitionApplicant_PupilID.HasValue)
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Booker is a nullable Guid column of tblTuitionApplicant.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "Booker")>
    Public ReadOnly Property TuitionApplicant_Booker As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            Dim linkRecordViewModel = Me.TuitionApplicant_TuitionApplicantLK
            If linkRecordViewModel Is Nothing Then Return Nothing

            Return linkRecordViewModel.Booker
        End Get
    End Property
    Public ReadOnly Property TuitionApplicant_Booker_Label As String
        Get
            Dim label As String = ""
            ' The caption falls back to the language string for "Booker".
            If Not UserGetLabelDsc("TuitionApplicant_Booker", label) Then label = XperiosLanguage.GetLanguageString("Booker", "Booker")
            Return label
        End Get
    End Property
    Public ReadOnly Property TuitionApplicant_Booker_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("TuitionApplicant_Booker")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewMode.Item
                            ' In Item mode, HasValue hides the field when there is no Booker or no
                            ' applicant link.
                            Return (Me.TuitionApplicant_Booker.HasValue)
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' ServiceType is typed as a non-nullable Guid, unlike the columns around it.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "ServiceType")>
    Public ReadOnly Property TuitionApplicant_ServiceType As Guid
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            Dim linkRecordViewModel = Me.TuitionApplicant_TuitionApplicantLK
            ' Because the return type is not nullable, Nothing converts to the Guid default value
            ' rather than to a null.
            If linkRecordViewModel Is Nothing Then Return Nothing

            Return linkRecordViewModel.ServiceType
        End Get
    End Property
    Public ReadOnly Property TuitionApplicant_ServiceType_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("TuitionApplicant_ServiceType", label) Then label = XperiosLanguage.GetLanguageString("ServiceType", "Service Type")
            Return label
        End Get
    End Property
    Public ReadOnly Property TuitionApplicant_ServiceType_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("TuitionApplicant_ServiceType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        ' There is no Item-mode emptiness check for this column, so it shows in
                        ' every mode unless user code hides it.
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' VenueContactID is also a non-nullable Guid column of tblTuitionApplicant.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "VenueContactID")>
    Public ReadOnly Property TuitionApplicant_VenueContactID As Guid
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            Dim linkRecordViewModel = Me.TuitionApplicant_TuitionApplicantLK
            ' As with ServiceType, a missing link gives the Guid default value here.
            If linkRecordViewModel Is Nothing Then Return Nothing

            Return linkRecordViewModel.VenueContactID
        End Get
    End Property
    Public ReadOnly Property TuitionApplicant_VenueContactID_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("TuitionApplicant_VenueContactID", label) Then label = XperiosLanguage.GetLanguageString("VenueContactID", "Venue Contact ID")
            Return label
        End Get
    End Property
    Public ReadOnly Property TuitionApplicant_VenueContactID_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("TuitionApplicant_VenueContactID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        ' Like ServiceType, this field shows in every view mode when no user rule
                        ' applies.
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Debtor is a nullable Guid column of tblTuitionApplicant.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "Debtor")>
    Public ReadOnly Property TuitionApplicant_Debtor As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            Dim linkRecordViewModel = Me.TuitionApplicant_TuitionApplicantLK
            If linkRecordViewModel Is Nothing Then Return Nothing

            Return linkRecordViewModel.Debtor
        End Get
    End Property
    Public ReadOnly Property TuitionApplicant_Debtor_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("TuitionApplicant_Debtor", label) Then label = XperiosLanguage.GetLanguageString("Debtor", "Debtor")
            Return label
        End Get
    End Property
    Public ReadOnly Property TuitionApplicant_Debtor_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("TuitionApplicant_Debtor")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewMode.Item
                            ' In Item mode the field is hidden when Debtor has no value.
                            Return (Me.TuitionApplicant_Debtor.HasValue)
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' ActivityPlan is a nullable Guid column of tblTuitionApplicant.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "ActivityPlan")>
    Public ReadOnly Property TuitionApplicant_ActivityPlan As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            Dim linkRecordViewModel = Me.TuitionApplicant_TuitionApplicantLK
            If linkRecordViewModel Is Nothing Then Return Nothing

            Return linkRecordViewModel.ActivityPlan
        End Get
    End Property
    Public ReadOnly Property TuitionApplicant_ActivityPlan_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("TuitionApplicant_ActivityPlan", label) Then label = XperiosLanguage.GetLanguageString("ActivityPlan", "Activity Plan")
            Return label
        End Get
    End Property
    Public ReadOnly Property TuitionApplicant_ActivityPlan_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("TuitionApplicant_ActivityPlan")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewMode.Item
                            ' In Item mode the field shows only when ActivityPlan holds a value.
                            Return (Me.TuitionApplicant_ActivityPlan.HasValue)
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' ApplicationDateTime is a non-nullable Date column of tblTuitionApplicant.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "ApplicationDateTime")>
    Public ReadOnly Property TuitionApplicant_ApplicationDateTime As Date
        Get
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")

            Dim linkRecordViewModel = Me.TuitionApplicant_TuitionApplicantLK
            ' Nothing converts to the default Date, which is midnight on 1 January of year 1,
            ' because Date is a value type.
            If linkRecordViewModel Is Nothing Then Return Nothing

            Return linkRecordViewModel.ApplicationDateTime
        End Get
    End Property
    ''' <summary>
    ''' Gives the display text for the application date, either from the user hook or from a fixed
    ''' pattern.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_ApplicationDateTime_Formatted As String
        Get
            Dim formatted As String = ""
            ' The fallback uses the UI culture, not the formatting culture. For example, 5 March
            ' 2024 under an English UI culture gives "05-Mar-24". With no applicant link, the
            ' default Date is formatted instead.
            If Not Me.UserGetFormattedValue("TuitionApplicant_ApplicationDateTime", formatted) Then formatted = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.TuitionApplicant_ApplicationDateTime)
            Return formatted
        End Get
    End Property
    Public ReadOnly Property TuitionApplicant_ApplicationDateTime_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("TuitionApplicant_ApplicationDateTime", label) Then label = XperiosLanguage.GetLanguageString("ApplicationDateTime", "Application Date Time")
            Return label
        End Get
    End Property
    Public ReadOnly Property TuitionApplicant_ApplicationDateTime_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("TuitionApplicant_ApplicationDateTime")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewMode.Item
                            ' Date compared with Nothing means a comparison with the default Date,
                            ' so a missing link hides the field in Item mode.
                            Return (Me.TuitionApplicant_ApplicationDateTime <> Nothing)
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' ApplicationRef is a tblTuitionApplicant text column limited to 20 characters.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "ApplicationRef", MaxLength:=20)>
    Public ReadOnly Property TuitionApplicant_ApplicationRef As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(ApplicationRef Value)"

            Dim linkRecordViewModel = Me.TuitionApplicant_TuitionApplicantLK
            If linkRecordViewModel Is Nothing Then Return Nothing

            Return linkRecordViewModel.ApplicationRef
        End Get
    End Property
    Public ReadOnly Property TuitionApplicant_ApplicationRef_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("TuitionApplicant_ApplicationRef", label) Then label = XperiosLanguage.GetLanguageString("ApplicationRef", "Application Ref")
            Return label
        End Get
    End Property
    Public ReadOnly Property TuitionApplicant_ApplicationRef_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("TuitionApplicant_ApplicationRef")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewMode.Item
                            ' An ApplicationRef of Nothing or "" counts as absent in Item mode.
                            Return (Me.TuitionApplicant_ApplicationRef <> Nothing)
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Status is a one-character code column, and the design-mode value "A" maps to "Active" in the
    ''' formatted getter.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "Status", MaxLength:=1)>
    Public ReadOnly Property TuitionApplicant_Status As String
        Get
            If Bootstrapper.IsDesignMode Then Return "A"

            Dim linkRecordViewModel = Me.TuitionApplicant_TuitionApplicantLK
            If linkRecordViewModel Is Nothing Then Return Nothing

            Return linkRecordViewModel.Status
        End Get
    End Property
    ''' <summary>
    ''' Turns the one-letter Status code into display text unless the user hook supplies its own
    ''' text.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_Status_Formatted As String
        Get
            Dim formatted as String = ""
            ' The built-in mapping runs only when UserGetFormattedValue returns False.
            If Not UserGetFormattedValue("TuitionApplicant_Status", formatted) Then
                ' Matching is exact and case-sensitive under the default Option Compare Binary, so
                ' "a" does not match "A". A Nothing status compares equal to "" and matches no
                ' letter.
                Select Case Me.TuitionApplicant_Status
                    Case "A"
                        formatted = "Active"
                    Case "C"
                        formatted = "Cancelled Application"
                    Case "D"
                        formatted = "Offer Declined"
                    Case "E"
                        formatted = "Evaluating"
                    Case "L"
                        formatted = "Considering"
                    Case "M"
                        formatted = "Modification Requested"
                    Case "O"
                        formatted = "Offered"
                    Case "Q"
                        formatted = "Waiting Schedule"
                    Case "R"
                        formatted = "Requested Cancellation"
                    Case "T"
                        formatted = "Teacher Accepted"
                    Case "V"
                        formatted = "Validation Required"
                    Case "W"
                        formatted = "Waiting List"
                    Case "Z"
                        formatted = "Progressing"
                    ' Unknown codes, an empty code and a missing applicant link all give an empty
                    ' string rather than the raw code.
                    Case Else
                        formatted = ""
                End Select
            End If
            Return formatted
        End Get
    End Property
    Public ReadOnly Property TuitionApplicant_Status_Label As String
        Get
            Dim label As String = ""
            ' The caption falls back to the language string for "Status" when UserGetLabelDsc
            ' returns False.
            If Not UserGetLabelDsc("TuitionApplicant_Status", label) Then label = XperiosLanguage.GetLanguageString("Status", "Status")
            Return label
        End Get
    End Property



#End Region

End Class
